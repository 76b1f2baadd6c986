<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Modelos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Modelos))
        Me.LB_Cuencas_Sin = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LB_Cuencas_Con = New System.Windows.Forms.ListBox()
        Me.CB_NomModel2 = New System.Windows.Forms.ComboBox()
        Me.BT_Left = New System.Windows.Forms.Button()
        Me.BT_Right = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CB_Filtro = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'LB_Cuencas_Sin
        '
        Me.LB_Cuencas_Sin.FormattingEnabled = True
        resources.ApplyResources(Me.LB_Cuencas_Sin, "LB_Cuencas_Sin")
        Me.LB_Cuencas_Sin.Name = "LB_Cuencas_Sin"
        Me.LB_Cuencas_Sin.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'LB_Cuencas_Con
        '
        Me.LB_Cuencas_Con.FormattingEnabled = True
        resources.ApplyResources(Me.LB_Cuencas_Con, "LB_Cuencas_Con")
        Me.LB_Cuencas_Con.Name = "LB_Cuencas_Con"
        Me.LB_Cuencas_Con.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'CB_NomModel2
        '
        Me.CB_NomModel2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_NomModel2.FormattingEnabled = True
        resources.ApplyResources(Me.CB_NomModel2, "CB_NomModel2")
        Me.CB_NomModel2.Name = "CB_NomModel2"
        '
        'BT_Left
        '
        Me.BT_Left.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.BT_Left.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        Me.BT_Left.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.BT_Left, "BT_Left")
        Me.BT_Left.Name = "BT_Left"
        Me.BT_Left.UseVisualStyleBackColor = True
        '
        'BT_Right
        '
        Me.BT_Right.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.BT_Right.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        Me.BT_Right.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.BT_Right, "BT_Right")
        Me.BT_Right.Name = "BT_Right"
        Me.BT_Right.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Name = "Label4"
        '
        'CB_Filtro
        '
        Me.CB_Filtro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Filtro.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Filtro, "CB_Filtro")
        Me.CB_Filtro.Name = "CB_Filtro"
        '
        'Modelos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CB_Filtro)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BT_Right)
        Me.Controls.Add(Me.BT_Left)
        Me.Controls.Add(Me.CB_NomModel2)
        Me.Controls.Add(Me.LB_Cuencas_Con)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LB_Cuencas_Sin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Modelos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LB_Cuencas_Sin As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LB_Cuencas_Con As System.Windows.Forms.ListBox
    Friend WithEvents CB_NomModel2 As System.Windows.Forms.ComboBox
    Friend WithEvents BT_Left As System.Windows.Forms.Button
    Friend WithEvents BT_Right As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CB_Filtro As System.Windows.Forms.ComboBox
End Class
