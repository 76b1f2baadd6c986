<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResumenSub
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResumenSub))
        Me.DG_ResumenSub = New System.Windows.Forms.DataGridView()
        Me.Subcuenca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Serie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Columna = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Media = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Minimo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Maximo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DG_ResumenSub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG_ResumenSub
        '
        Me.DG_ResumenSub.AllowUserToAddRows = False
        Me.DG_ResumenSub.AllowUserToDeleteRows = False
        Me.DG_ResumenSub.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_ResumenSub.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_ResumenSub.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Subcuenca, Me.Serie, Me.Columna, Me.Media, Me.Minimo, Me.Maximo})
        Me.DG_ResumenSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG_ResumenSub.Name = "DG_ResumenSub"
        Me.DG_ResumenSub.ReadOnly = True
        Me.DG_ResumenSub.RowHeadersWidth = 20
        '
        'Subcuenca
        '
        resources.ApplyResources(Me.Subcuenca, "Subcuenca")
        Me.Subcuenca.Name = "Subcuenca"
        '
        'Serie
        '
        resources.ApplyResources(Me.Serie, "Serie")
        Me.Serie.Name = "Serie"
        '
        'Columna
        '
        resources.ApplyResources(Me.Columna, "Columna")
        Me.Columna.Name = "Columna"
        '
        'Media
        '
        resources.ApplyResources(Me.Media, "Media")
        Me.Media.Name = "Media"
        '
        'Minimo
        '
        resources.ApplyResources(Me.Minimo, "Minimo")
        Me.Minimo.Name = "Minimo"
        '
        'Maximo
        '
        resources.ApplyResources(Me.Maximo, "Maximo")
        Me.Maximo.Name = "Maximo"
        '
        'ResumenSub
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DG_ResumenSub)
        Me.Name = "ResumenSub"
        CType(Me.DG_ResumenSub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG_ResumenSub As System.Windows.Forms.DataGridView
    Friend WithEvents Subcuenca As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Serie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Columna As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Media As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Minimo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Maximo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
