<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charter_Add
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charter_Add))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BT_Sustituir = New System.Windows.Forms.Button()
        Me.LB_S8 = New System.Windows.Forms.Label()
        Me.CB_S8 = New System.Windows.Forms.ComboBox()
        Me.LB_S7 = New System.Windows.Forms.Label()
        Me.CB_S7 = New System.Windows.Forms.ComboBox()
        Me.LB_S6 = New System.Windows.Forms.Label()
        Me.CB_S6 = New System.Windows.Forms.ComboBox()
        Me.LB_S5 = New System.Windows.Forms.Label()
        Me.CB_S5 = New System.Windows.Forms.ComboBox()
        Me.LB_S4 = New System.Windows.Forms.Label()
        Me.CB_S4 = New System.Windows.Forms.ComboBox()
        Me.LB_S3 = New System.Windows.Forms.Label()
        Me.CB_S3 = New System.Windows.Forms.ComboBox()
        Me.LB_S2 = New System.Windows.Forms.Label()
        Me.CB_S2 = New System.Windows.Forms.ComboBox()
        Me.BT_Anyadir = New System.Windows.Forms.Button()
        Me.LB_S1 = New System.Windows.Forms.Label()
        Me.CB_S1 = New System.Windows.Forms.ComboBox()
        Me.CB_SR_Meses = New System.Windows.Forms.ComboBox()
        Me.CB_SR_Mensual = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.BT_Sustituir)
        Me.GroupBox1.Controls.Add(Me.LB_S8)
        Me.GroupBox1.Controls.Add(Me.CB_S8)
        Me.GroupBox1.Controls.Add(Me.LB_S7)
        Me.GroupBox1.Controls.Add(Me.CB_S7)
        Me.GroupBox1.Controls.Add(Me.LB_S6)
        Me.GroupBox1.Controls.Add(Me.CB_S6)
        Me.GroupBox1.Controls.Add(Me.LB_S5)
        Me.GroupBox1.Controls.Add(Me.CB_S5)
        Me.GroupBox1.Controls.Add(Me.LB_S4)
        Me.GroupBox1.Controls.Add(Me.CB_S4)
        Me.GroupBox1.Controls.Add(Me.LB_S3)
        Me.GroupBox1.Controls.Add(Me.CB_S3)
        Me.GroupBox1.Controls.Add(Me.LB_S2)
        Me.GroupBox1.Controls.Add(Me.CB_S2)
        Me.GroupBox1.Controls.Add(Me.BT_Anyadir)
        Me.GroupBox1.Controls.Add(Me.LB_S1)
        Me.GroupBox1.Controls.Add(Me.CB_S1)
        Me.GroupBox1.Controls.Add(Me.CB_SR_Meses)
        Me.GroupBox1.Controls.Add(Me.CB_SR_Mensual)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'BT_Sustituir
        '
        resources.ApplyResources(Me.BT_Sustituir, "BT_Sustituir")
        Me.BT_Sustituir.Name = "BT_Sustituir"
        Me.ToolTip1.SetToolTip(Me.BT_Sustituir, resources.GetString("BT_Sustituir.ToolTip"))
        Me.BT_Sustituir.UseVisualStyleBackColor = True
        '
        'LB_S8
        '
        resources.ApplyResources(Me.LB_S8, "LB_S8")
        Me.LB_S8.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S8.Name = "LB_S8"
        Me.ToolTip1.SetToolTip(Me.LB_S8, resources.GetString("LB_S8.ToolTip"))
        '
        'CB_S8
        '
        resources.ApplyResources(Me.CB_S8, "CB_S8")
        Me.CB_S8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S8.FormattingEnabled = True
        Me.CB_S8.Name = "CB_S8"
        Me.ToolTip1.SetToolTip(Me.CB_S8, resources.GetString("CB_S8.ToolTip"))
        '
        'LB_S7
        '
        resources.ApplyResources(Me.LB_S7, "LB_S7")
        Me.LB_S7.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S7.Name = "LB_S7"
        Me.ToolTip1.SetToolTip(Me.LB_S7, resources.GetString("LB_S7.ToolTip"))
        '
        'CB_S7
        '
        resources.ApplyResources(Me.CB_S7, "CB_S7")
        Me.CB_S7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S7.FormattingEnabled = True
        Me.CB_S7.Name = "CB_S7"
        Me.ToolTip1.SetToolTip(Me.CB_S7, resources.GetString("CB_S7.ToolTip"))
        '
        'LB_S6
        '
        resources.ApplyResources(Me.LB_S6, "LB_S6")
        Me.LB_S6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S6.Name = "LB_S6"
        Me.ToolTip1.SetToolTip(Me.LB_S6, resources.GetString("LB_S6.ToolTip"))
        '
        'CB_S6
        '
        resources.ApplyResources(Me.CB_S6, "CB_S6")
        Me.CB_S6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S6.FormattingEnabled = True
        Me.CB_S6.Name = "CB_S6"
        Me.ToolTip1.SetToolTip(Me.CB_S6, resources.GetString("CB_S6.ToolTip"))
        '
        'LB_S5
        '
        resources.ApplyResources(Me.LB_S5, "LB_S5")
        Me.LB_S5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S5.Name = "LB_S5"
        Me.ToolTip1.SetToolTip(Me.LB_S5, resources.GetString("LB_S5.ToolTip"))
        '
        'CB_S5
        '
        resources.ApplyResources(Me.CB_S5, "CB_S5")
        Me.CB_S5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S5.FormattingEnabled = True
        Me.CB_S5.Name = "CB_S5"
        Me.ToolTip1.SetToolTip(Me.CB_S5, resources.GetString("CB_S5.ToolTip"))
        '
        'LB_S4
        '
        resources.ApplyResources(Me.LB_S4, "LB_S4")
        Me.LB_S4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S4.Name = "LB_S4"
        Me.ToolTip1.SetToolTip(Me.LB_S4, resources.GetString("LB_S4.ToolTip"))
        '
        'CB_S4
        '
        resources.ApplyResources(Me.CB_S4, "CB_S4")
        Me.CB_S4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S4.FormattingEnabled = True
        Me.CB_S4.Name = "CB_S4"
        Me.ToolTip1.SetToolTip(Me.CB_S4, resources.GetString("CB_S4.ToolTip"))
        '
        'LB_S3
        '
        resources.ApplyResources(Me.LB_S3, "LB_S3")
        Me.LB_S3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S3.Name = "LB_S3"
        Me.ToolTip1.SetToolTip(Me.LB_S3, resources.GetString("LB_S3.ToolTip"))
        '
        'CB_S3
        '
        resources.ApplyResources(Me.CB_S3, "CB_S3")
        Me.CB_S3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S3.FormattingEnabled = True
        Me.CB_S3.Name = "CB_S3"
        Me.ToolTip1.SetToolTip(Me.CB_S3, resources.GetString("CB_S3.ToolTip"))
        '
        'LB_S2
        '
        resources.ApplyResources(Me.LB_S2, "LB_S2")
        Me.LB_S2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S2.Name = "LB_S2"
        Me.ToolTip1.SetToolTip(Me.LB_S2, resources.GetString("LB_S2.ToolTip"))
        '
        'CB_S2
        '
        resources.ApplyResources(Me.CB_S2, "CB_S2")
        Me.CB_S2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S2.FormattingEnabled = True
        Me.CB_S2.Name = "CB_S2"
        Me.ToolTip1.SetToolTip(Me.CB_S2, resources.GetString("CB_S2.ToolTip"))
        '
        'BT_Anyadir
        '
        resources.ApplyResources(Me.BT_Anyadir, "BT_Anyadir")
        Me.BT_Anyadir.Name = "BT_Anyadir"
        Me.ToolTip1.SetToolTip(Me.BT_Anyadir, resources.GetString("BT_Anyadir.ToolTip"))
        Me.BT_Anyadir.UseVisualStyleBackColor = True
        '
        'LB_S1
        '
        resources.ApplyResources(Me.LB_S1, "LB_S1")
        Me.LB_S1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_S1.Name = "LB_S1"
        Me.ToolTip1.SetToolTip(Me.LB_S1, resources.GetString("LB_S1.ToolTip"))
        '
        'CB_S1
        '
        resources.ApplyResources(Me.CB_S1, "CB_S1")
        Me.CB_S1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_S1.FormattingEnabled = True
        Me.CB_S1.Name = "CB_S1"
        Me.ToolTip1.SetToolTip(Me.CB_S1, resources.GetString("CB_S1.ToolTip"))
        '
        'CB_SR_Meses
        '
        resources.ApplyResources(Me.CB_SR_Meses, "CB_SR_Meses")
        Me.CB_SR_Meses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_SR_Meses.FormattingEnabled = True
        Me.CB_SR_Meses.Name = "CB_SR_Meses"
        Me.ToolTip1.SetToolTip(Me.CB_SR_Meses, resources.GetString("CB_SR_Meses.ToolTip"))
        '
        'CB_SR_Mensual
        '
        resources.ApplyResources(Me.CB_SR_Mensual, "CB_SR_Mensual")
        Me.CB_SR_Mensual.Name = "CB_SR_Mensual"
        Me.ToolTip1.SetToolTip(Me.CB_SR_Mensual, resources.GetString("CB_SR_Mensual.ToolTip"))
        Me.CB_SR_Mensual.UseVisualStyleBackColor = True
        '
        'Charter_Add
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Charter_Add"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LB_S1 As System.Windows.Forms.Label
    Friend WithEvents CB_S1 As System.Windows.Forms.ComboBox
    Friend WithEvents BT_Anyadir As System.Windows.Forms.Button
    Friend WithEvents LB_S4 As System.Windows.Forms.Label
    Friend WithEvents CB_S4 As System.Windows.Forms.ComboBox
    Friend WithEvents LB_S3 As System.Windows.Forms.Label
    Friend WithEvents CB_S3 As System.Windows.Forms.ComboBox
    Friend WithEvents LB_S2 As System.Windows.Forms.Label
    Friend WithEvents CB_S2 As System.Windows.Forms.ComboBox
    Friend WithEvents LB_S8 As System.Windows.Forms.Label
    Friend WithEvents CB_S8 As System.Windows.Forms.ComboBox
    Friend WithEvents LB_S7 As System.Windows.Forms.Label
    Friend WithEvents CB_S7 As System.Windows.Forms.ComboBox
    Friend WithEvents LB_S6 As System.Windows.Forms.Label
    Friend WithEvents CB_S6 As System.Windows.Forms.ComboBox
    Friend WithEvents LB_S5 As System.Windows.Forms.Label
    Friend WithEvents CB_S5 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_SR_Meses As System.Windows.Forms.ComboBox
    Friend WithEvents CB_SR_Mensual As System.Windows.Forms.CheckBox
    Friend WithEvents BT_Sustituir As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
