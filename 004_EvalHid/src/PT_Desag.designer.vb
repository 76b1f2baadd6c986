<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PT_Desag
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PT_Desag))
        Me.BT_Left = New System.Windows.Forms.Button()
        Me.LB_Desagues = New System.Windows.Forms.ListBox()
        Me.BT_SelecModel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DG_Desagues = New System.Windows.Forms.DataGridView()
        CType(Me.DG_Desagues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BT_Left
        '
        resources.ApplyResources(Me.BT_Left, "BT_Left")
        Me.BT_Left.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.BT_Left.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        Me.BT_Left.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Control
        Me.BT_Left.Name = "BT_Left"
        Me.BT_Left.UseVisualStyleBackColor = True
        '
        'LB_Desagues
        '
        resources.ApplyResources(Me.LB_Desagues, "LB_Desagues")
        Me.LB_Desagues.FormattingEnabled = True
        Me.LB_Desagues.Name = "LB_Desagues"
        Me.LB_Desagues.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'BT_SelecModel
        '
        resources.ApplyResources(Me.BT_SelecModel, "BT_SelecModel")
        Me.BT_SelecModel.Name = "BT_SelecModel"
        Me.BT_SelecModel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Name = "Label5"
        '
        'DG_Desagues
        '
        resources.ApplyResources(Me.DG_Desagues, "DG_Desagues")
        Me.DG_Desagues.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_Desagues.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DG_Desagues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Desagues.Name = "DG_Desagues"
        '
        'PT_Desag
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BT_Left)
        Me.Controls.Add(Me.LB_Desagues)
        Me.Controls.Add(Me.BT_SelecModel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DG_Desagues)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "PT_Desag"
        CType(Me.DG_Desagues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BT_Left As System.Windows.Forms.Button
    Friend WithEvents LB_Desagues As System.Windows.Forms.ListBox
    Friend WithEvents BT_SelecModel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DG_Desagues As System.Windows.Forms.DataGridView
End Class
