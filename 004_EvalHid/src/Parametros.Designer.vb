<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Parametros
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Parametros))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CB_NomModelo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BT_Asignar = New System.Windows.Forms.Button()
        Me.LB_CuenModel = New System.Windows.Forms.ListBox()
        Me.TP_Param = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DG_VE = New System.Windows.Forms.DataGridView()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.DG_Param = New System.Windows.Forms.DataGridView()
        Me.TC_Cuencas = New System.Windows.Forms.TabControl()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CB_Filtro = New System.Windows.Forms.ComboBox()
        Me.TP_Param.SuspendLayout()
        CType(Me.DG_VE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_Param, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC_Cuencas.SuspendLayout()
        Me.SuspendLayout()
        '
        'CB_NomModelo
        '
        Me.CB_NomModelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_NomModelo.FormattingEnabled = true
        resources.ApplyResources(Me.CB_NomModelo, "CB_NomModelo")
        Me.CB_NomModelo.Name = "CB_NomModelo"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Name = "Label2"
        '
        'BT_Asignar
        '
        resources.ApplyResources(Me.BT_Asignar, "BT_Asignar")
        Me.BT_Asignar.Name = "BT_Asignar"
        Me.BT_Asignar.UseVisualStyleBackColor = true
        '
        'LB_CuenModel
        '
        Me.LB_CuenModel.FormattingEnabled = true
        resources.ApplyResources(Me.LB_CuenModel, "LB_CuenModel")
        Me.LB_CuenModel.Name = "LB_CuenModel"
        Me.LB_CuenModel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'TP_Param
        '
        Me.TP_Param.Controls.Add(Me.Label14)
        Me.TP_Param.Controls.Add(Me.DG_VE)
        Me.TP_Param.Controls.Add(Me.Label15)
        Me.TP_Param.Controls.Add(Me.DG_Param)
        resources.ApplyResources(Me.TP_Param, "TP_Param")
        Me.TP_Param.Name = "TP_Param"
        Me.TP_Param.UseVisualStyleBackColor = true
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'DG_VE
        '
        Me.DG_VE.AllowUserToAddRows = false
        Me.DG_VE.AllowUserToDeleteRows = false
        Me.DG_VE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_VE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG_VE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_VE.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.DG_VE, "DG_VE")
        Me.DG_VE.Name = "DG_VE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_VE.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DG_VE.RowHeadersVisible = false
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'DG_Param
        '
        Me.DG_Param.AllowUserToAddRows = false
        Me.DG_Param.AllowUserToDeleteRows = false
        Me.DG_Param.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Param.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DG_Param.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Param.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.DG_Param, "DG_Param")
        Me.DG_Param.Name = "DG_Param"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Param.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DG_Param.RowHeadersVisible = false
        '
        'TC_Cuencas
        '
        Me.TC_Cuencas.Controls.Add(Me.TP_Param)
        resources.ApplyResources(Me.TC_Cuencas, "TC_Cuencas")
        Me.TC_Cuencas.Name = "TC_Cuencas"
        Me.TC_Cuencas.SelectedIndex = 0
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Name = "Label3"
        '
        'CB_Filtro
        '
        Me.CB_Filtro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Filtro.FormattingEnabled = true
        resources.ApplyResources(Me.CB_Filtro, "CB_Filtro")
        Me.CB_Filtro.Name = "CB_Filtro"
        '
        'Parametros
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CB_Filtro)
        Me.Controls.Add(Me.TC_Cuencas)
        Me.Controls.Add(Me.LB_CuenModel)
        Me.Controls.Add(Me.BT_Asignar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CB_NomModelo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = false
        Me.Name = "Parametros"
        Me.TP_Param.ResumeLayout(false)
        Me.TP_Param.PerformLayout
        CType(Me.DG_VE,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.DG_Param,System.ComponentModel.ISupportInitialize).EndInit
        Me.TC_Cuencas.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents CB_NomModelo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BT_Asignar As System.Windows.Forms.Button
    Friend WithEvents LB_CuenModel As System.Windows.Forms.ListBox
    Friend WithEvents TP_Param As System.Windows.Forms.TabPage
    Friend WithEvents TC_Cuencas As System.Windows.Forms.TabControl
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DG_VE As System.Windows.Forms.DataGridView
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DG_Param As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CB_Filtro As System.Windows.Forms.ComboBox
End Class
