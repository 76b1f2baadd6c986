<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoCuencas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfoCuencas))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CB_SelectCuenca = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_Param = New System.Windows.Forms.TabPage()
        Me.BT_VD1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DG_VE = New System.Windows.Forms.DataGridView()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.DG_Param = New System.Windows.Forms.DataGridView()
        Me.TB_ParamNieve = New System.Windows.Forms.TabPage()
        Me.BT_VD2 = New System.Windows.Forms.Button()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.DG_VENieve = New System.Windows.Forms.DataGridView()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.DG_ParamNieve = New System.Windows.Forms.DataGridView()
        Me.TB_General = New System.Windows.Forms.TabPage()
        Me.BT_Tools2 = New System.Windows.Forms.Button()
        Me.BT_Tools1 = New System.Windows.Forms.Button()
        Me.CB_Nieve = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CB_Acuif = New System.Windows.Forms.ComboBox()
        Me.CB_Model = New System.Windows.Forms.ComboBox()
        Me.CB_Desague = New System.Windows.Forms.ComboBox()
        Me.CB_Parciales = New System.Windows.Forms.ComboBox()
        Me.CB_Temp = New System.Windows.Forms.ComboBox()
        Me.CB_ETP = New System.Windows.Forms.ComboBox()
        Me.CB_Precip = New System.Windows.Forms.ComboBox()
        Me.TB_Temp = New System.Windows.Forms.TextBox()
        Me.TB_ETP = New System.Windows.Forms.TextBox()
        Me.TB_Prec = New System.Windows.Forms.TextBox()
        Me.TB_Superficie = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TC_Cuencas = New System.Windows.Forms.TabControl()
        Me.TB_Param.SuspendLayout()
        CType(Me.DG_VE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_Param, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TB_ParamNieve.SuspendLayout()
        CType(Me.DG_VENieve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_ParamNieve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TB_General.SuspendLayout()
        Me.TC_Cuencas.SuspendLayout()
        Me.SuspendLayout()
        '
        'CB_SelectCuenca
        '
        Me.CB_SelectCuenca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_SelectCuenca.FormattingEnabled = True
        resources.ApplyResources(Me.CB_SelectCuenca, "CB_SelectCuenca")
        Me.CB_SelectCuenca.Name = "CB_SelectCuenca"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'TB_Param
        '
        Me.TB_Param.Controls.Add(Me.BT_VD1)
        Me.TB_Param.Controls.Add(Me.Label14)
        Me.TB_Param.Controls.Add(Me.DG_VE)
        Me.TB_Param.Controls.Add(Me.Label15)
        Me.TB_Param.Controls.Add(Me.DG_Param)
        resources.ApplyResources(Me.TB_Param, "TB_Param")
        Me.TB_Param.Name = "TB_Param"
        Me.TB_Param.UseVisualStyleBackColor = True
        '
        'BT_VD1
        '
        resources.ApplyResources(Me.BT_VD1, "BT_VD1")
        Me.BT_VD1.Name = "BT_VD1"
        Me.BT_VD1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'DG_VE
        '
        Me.DG_VE.AllowUserToAddRows = False
        Me.DG_VE.AllowUserToDeleteRows = False
        Me.DG_VE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_VE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DG_VE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_VE.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.DG_VE, "DG_VE")
        Me.DG_VE.Name = "DG_VE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_VE.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DG_VE.RowHeadersVisible = False
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'DG_Param
        '
        Me.DG_Param.AllowUserToAddRows = False
        Me.DG_Param.AllowUserToDeleteRows = False
        Me.DG_Param.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Param.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DG_Param.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Param.DefaultCellStyle = DataGridViewCellStyle14
        resources.ApplyResources(Me.DG_Param, "DG_Param")
        Me.DG_Param.Name = "DG_Param"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Param.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DG_Param.RowHeadersVisible = False
        '
        'TB_ParamNieve
        '
        Me.TB_ParamNieve.Controls.Add(Me.BT_VD2)
        Me.TB_ParamNieve.Controls.Add(Me.Label64)
        Me.TB_ParamNieve.Controls.Add(Me.DG_VENieve)
        Me.TB_ParamNieve.Controls.Add(Me.Label63)
        Me.TB_ParamNieve.Controls.Add(Me.DG_ParamNieve)
        resources.ApplyResources(Me.TB_ParamNieve, "TB_ParamNieve")
        Me.TB_ParamNieve.Name = "TB_ParamNieve"
        Me.TB_ParamNieve.UseVisualStyleBackColor = True
        '
        'BT_VD2
        '
        resources.ApplyResources(Me.BT_VD2, "BT_VD2")
        Me.BT_VD2.Name = "BT_VD2"
        Me.BT_VD2.UseVisualStyleBackColor = True
        '
        'Label64
        '
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        '
        'DG_VENieve
        '
        Me.DG_VENieve.AllowUserToAddRows = False
        Me.DG_VENieve.AllowUserToDeleteRows = False
        Me.DG_VENieve.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_VENieve.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DG_VENieve.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_VENieve.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.DG_VENieve, "DG_VENieve")
        Me.DG_VENieve.Name = "DG_VENieve"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_VENieve.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DG_VENieve.RowHeadersVisible = False
        '
        'Label63
        '
        resources.ApplyResources(Me.Label63, "Label63")
        Me.Label63.Name = "Label63"
        '
        'DG_ParamNieve
        '
        Me.DG_ParamNieve.AllowUserToAddRows = False
        Me.DG_ParamNieve.AllowUserToDeleteRows = False
        Me.DG_ParamNieve.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_ParamNieve.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DG_ParamNieve.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_ParamNieve.DefaultCellStyle = DataGridViewCellStyle16
        resources.ApplyResources(Me.DG_ParamNieve, "DG_ParamNieve")
        Me.DG_ParamNieve.Name = "DG_ParamNieve"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_ParamNieve.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.DG_ParamNieve.RowHeadersVisible = False
        '
        'TB_General
        '
        Me.TB_General.BackColor = System.Drawing.Color.White
        Me.TB_General.Controls.Add(Me.BT_Tools2)
        Me.TB_General.Controls.Add(Me.BT_Tools1)
        Me.TB_General.Controls.Add(Me.CB_Nieve)
        Me.TB_General.Controls.Add(Me.Label62)
        Me.TB_General.Controls.Add(Me.Label13)
        Me.TB_General.Controls.Add(Me.CB_Acuif)
        Me.TB_General.Controls.Add(Me.CB_Model)
        Me.TB_General.Controls.Add(Me.CB_Desague)
        Me.TB_General.Controls.Add(Me.CB_Parciales)
        Me.TB_General.Controls.Add(Me.CB_Temp)
        Me.TB_General.Controls.Add(Me.CB_ETP)
        Me.TB_General.Controls.Add(Me.CB_Precip)
        Me.TB_General.Controls.Add(Me.TB_Temp)
        Me.TB_General.Controls.Add(Me.TB_ETP)
        Me.TB_General.Controls.Add(Me.TB_Prec)
        Me.TB_General.Controls.Add(Me.TB_Superficie)
        Me.TB_General.Controls.Add(Me.Label12)
        Me.TB_General.Controls.Add(Me.Label11)
        Me.TB_General.Controls.Add(Me.Label10)
        Me.TB_General.Controls.Add(Me.Label9)
        Me.TB_General.Controls.Add(Me.Label8)
        Me.TB_General.Controls.Add(Me.Label7)
        Me.TB_General.Controls.Add(Me.Label6)
        Me.TB_General.Controls.Add(Me.Label5)
        Me.TB_General.Controls.Add(Me.Label4)
        Me.TB_General.Controls.Add(Me.Label3)
        Me.TB_General.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.TB_General, "TB_General")
        Me.TB_General.Name = "TB_General"
        '
        'BT_Tools2
        '
        resources.ApplyResources(Me.BT_Tools2, "BT_Tools2")
        Me.BT_Tools2.Name = "BT_Tools2"
        Me.BT_Tools2.UseVisualStyleBackColor = True
        '
        'BT_Tools1
        '
        resources.ApplyResources(Me.BT_Tools1, "BT_Tools1")
        Me.BT_Tools1.Name = "BT_Tools1"
        Me.BT_Tools1.UseVisualStyleBackColor = True
        '
        'CB_Nieve
        '
        Me.CB_Nieve.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Nieve.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Nieve, "CB_Nieve")
        Me.CB_Nieve.Name = "CB_Nieve"
        '
        'Label62
        '
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'CB_Acuif
        '
        Me.CB_Acuif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Acuif.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Acuif, "CB_Acuif")
        Me.CB_Acuif.Name = "CB_Acuif"
        '
        'CB_Model
        '
        Me.CB_Model.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Model.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Model, "CB_Model")
        Me.CB_Model.Name = "CB_Model"
        '
        'CB_Desague
        '
        Me.CB_Desague.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Desague.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Desague, "CB_Desague")
        Me.CB_Desague.Name = "CB_Desague"
        '
        'CB_Parciales
        '
        Me.CB_Parciales.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Parciales.FormattingEnabled = True
        Me.CB_Parciales.Items.AddRange(New Object() {resources.GetString("CB_Parciales.Items"), resources.GetString("CB_Parciales.Items1")})
        resources.ApplyResources(Me.CB_Parciales, "CB_Parciales")
        Me.CB_Parciales.Name = "CB_Parciales"
        '
        'CB_Temp
        '
        Me.CB_Temp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Temp.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Temp, "CB_Temp")
        Me.CB_Temp.Name = "CB_Temp"
        '
        'CB_ETP
        '
        Me.CB_ETP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_ETP.FormattingEnabled = True
        resources.ApplyResources(Me.CB_ETP, "CB_ETP")
        Me.CB_ETP.Name = "CB_ETP"
        '
        'CB_Precip
        '
        Me.CB_Precip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Precip.FormattingEnabled = True
        resources.ApplyResources(Me.CB_Precip, "CB_Precip")
        Me.CB_Precip.Name = "CB_Precip"
        '
        'TB_Temp
        '
        resources.ApplyResources(Me.TB_Temp, "TB_Temp")
        Me.TB_Temp.Name = "TB_Temp"
        '
        'TB_ETP
        '
        resources.ApplyResources(Me.TB_ETP, "TB_ETP")
        Me.TB_ETP.Name = "TB_ETP"
        '
        'TB_Prec
        '
        resources.ApplyResources(Me.TB_Prec, "TB_Prec")
        Me.TB_Prec.Name = "TB_Prec"
        '
        'TB_Superficie
        '
        resources.ApplyResources(Me.TB_Superficie, "TB_Superficie")
        Me.TB_Superficie.Name = "TB_Superficie"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TC_Cuencas
        '
        Me.TC_Cuencas.Controls.Add(Me.TB_General)
        Me.TC_Cuencas.Controls.Add(Me.TB_Param)
        Me.TC_Cuencas.Controls.Add(Me.TB_ParamNieve)
        resources.ApplyResources(Me.TC_Cuencas, "TC_Cuencas")
        Me.TC_Cuencas.Name = "TC_Cuencas"
        Me.TC_Cuencas.SelectedIndex = 0
        '
        'InfoCuencas
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TC_Cuencas)
        Me.Controls.Add(Me.CB_SelectCuenca)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "InfoCuencas"
        Me.TB_Param.ResumeLayout(False)
        Me.TB_Param.PerformLayout()
        CType(Me.DG_VE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_Param, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TB_ParamNieve.ResumeLayout(False)
        Me.TB_ParamNieve.PerformLayout()
        CType(Me.DG_VENieve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_ParamNieve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TB_General.ResumeLayout(False)
        Me.TB_General.PerformLayout()
        Me.TC_Cuencas.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CB_SelectCuenca As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_Param As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DG_VE As System.Windows.Forms.DataGridView
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DG_Param As System.Windows.Forms.DataGridView
    Friend WithEvents TB_ParamNieve As System.Windows.Forms.TabPage
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents DG_VENieve As System.Windows.Forms.DataGridView
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents DG_ParamNieve As System.Windows.Forms.DataGridView
    Friend WithEvents TB_General As System.Windows.Forms.TabPage
    Friend WithEvents CB_Nieve As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CB_Acuif As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Model As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Desague As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Parciales As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Temp As System.Windows.Forms.ComboBox
    Friend WithEvents CB_ETP As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Precip As System.Windows.Forms.ComboBox
    Friend WithEvents TB_Temp As System.Windows.Forms.TextBox
    Friend WithEvents TB_ETP As System.Windows.Forms.TextBox
    Friend WithEvents TB_Prec As System.Windows.Forms.TextBox
    Friend WithEvents TB_Superficie As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TC_Cuencas As System.Windows.Forms.TabControl
    Friend WithEvents BT_VD1 As System.Windows.Forms.Button
    Friend WithEvents BT_VD2 As System.Windows.Forms.Button
    Friend WithEvents BT_Tools2 As System.Windows.Forms.Button
    Friend WithEvents BT_Tools1 As System.Windows.Forms.Button
End Class
