<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Acuiferos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Acuiferos))
        Me.DG_Acuiferos = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BT_SelecModel = New System.Windows.Forms.Button()
        Me.LB_Acuif = New System.Windows.Forms.ListBox()
        Me.BT_Left = New System.Windows.Forms.Button()
        CType(Me.DG_Acuiferos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG_Acuiferos
        '
        resources.ApplyResources(Me.DG_Acuiferos, "DG_Acuiferos")
        Me.DG_Acuiferos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_Acuiferos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DG_Acuiferos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Acuiferos.Name = "DG_Acuiferos"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'BT_SelecModel
        '
        resources.ApplyResources(Me.BT_SelecModel, "BT_SelecModel")
        Me.BT_SelecModel.Name = "BT_SelecModel"
        Me.BT_SelecModel.UseVisualStyleBackColor = True
        '
        'LB_Acuif
        '
        resources.ApplyResources(Me.LB_Acuif, "LB_Acuif")
        Me.LB_Acuif.FormattingEnabled = True
        Me.LB_Acuif.Name = "LB_Acuif"
        Me.LB_Acuif.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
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
        'Acuiferos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BT_Left)
        Me.Controls.Add(Me.LB_Acuif)
        Me.Controls.Add(Me.BT_SelecModel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DG_Acuiferos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Acuiferos"
        CType(Me.DG_Acuiferos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DG_Acuiferos As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BT_SelecModel As System.Windows.Forms.Button
    Friend WithEvents LB_Acuif As System.Windows.Forms.ListBox
    Friend WithEvents BT_Left As System.Windows.Forms.Button
End Class
