<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charter_Analisis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charter_Analisis))
        Me.GB_Analisis = New System.Windows.Forms.GroupBox
        Me.LB_mes3 = New System.Windows.Forms.Label
        Me.LB_mes2 = New System.Windows.Forms.Label
        Me.LB_mes1 = New System.Windows.Forms.Label
        Me.CB_MesIniAnyoHidro = New System.Windows.Forms.ComboBox
        Me.GB_SIMGES = New System.Windows.Forms.GroupBox
        Me.BT_Exp_BD = New System.Windows.Forms.Button
        Me.BT_Tabla = New System.Windows.Forms.Button
        Me.GB_Gescal = New System.Windows.Forms.GroupBox
        Me.BT_GenerarGD = New System.Windows.Forms.Button
        Me.BT_Mostrar = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.CB_Agrupac = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CB_Fexas = New System.Windows.Forms.ComboBox
        Me.GB_Analisis.SuspendLayout()
        Me.GB_SIMGES.SuspendLayout()
        Me.GB_Gescal.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Analisis
        '
        resources.ApplyResources(Me.GB_Analisis, "GB_Analisis")
        Me.GB_Analisis.Controls.Add(Me.LB_mes3)
        Me.GB_Analisis.Controls.Add(Me.LB_mes2)
        Me.GB_Analisis.Controls.Add(Me.LB_mes1)
        Me.GB_Analisis.Controls.Add(Me.CB_MesIniAnyoHidro)
        Me.GB_Analisis.Controls.Add(Me.GB_SIMGES)
        Me.GB_Analisis.Controls.Add(Me.BT_Tabla)
        Me.GB_Analisis.Controls.Add(Me.GB_Gescal)
        Me.GB_Analisis.Controls.Add(Me.BT_Mostrar)
        Me.GB_Analisis.Controls.Add(Me.Label4)
        Me.GB_Analisis.Controls.Add(Me.CB_Agrupac)
        Me.GB_Analisis.Controls.Add(Me.Label5)
        Me.GB_Analisis.Controls.Add(Me.CB_Fexas)
        Me.GB_Analisis.Name = "GB_Analisis"
        Me.GB_Analisis.TabStop = False
        '
        'LB_mes3
        '
        resources.ApplyResources(Me.LB_mes3, "LB_mes3")
        Me.LB_mes3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_mes3.Name = "LB_mes3"
        '
        'LB_mes2
        '
        resources.ApplyResources(Me.LB_mes2, "LB_mes2")
        Me.LB_mes2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_mes2.Name = "LB_mes2"
        '
        'LB_mes1
        '
        resources.ApplyResources(Me.LB_mes1, "LB_mes1")
        Me.LB_mes1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_mes1.Name = "LB_mes1"
        '
        'CB_MesIniAnyoHidro
        '
        resources.ApplyResources(Me.CB_MesIniAnyoHidro, "CB_MesIniAnyoHidro")
        Me.CB_MesIniAnyoHidro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_MesIniAnyoHidro.FormattingEnabled = True
        Me.CB_MesIniAnyoHidro.Items.AddRange(New Object() {resources.GetString("CB_MesIniAnyoHidro.Items"), resources.GetString("CB_MesIniAnyoHidro.Items1"), resources.GetString("CB_MesIniAnyoHidro.Items2"), resources.GetString("CB_MesIniAnyoHidro.Items3"), resources.GetString("CB_MesIniAnyoHidro.Items4"), resources.GetString("CB_MesIniAnyoHidro.Items5"), resources.GetString("CB_MesIniAnyoHidro.Items6"), resources.GetString("CB_MesIniAnyoHidro.Items7"), resources.GetString("CB_MesIniAnyoHidro.Items8"), resources.GetString("CB_MesIniAnyoHidro.Items9"), resources.GetString("CB_MesIniAnyoHidro.Items10"), resources.GetString("CB_MesIniAnyoHidro.Items11")})
        Me.CB_MesIniAnyoHidro.Name = "CB_MesIniAnyoHidro"
        '
        'GB_SIMGES
        '
        resources.ApplyResources(Me.GB_SIMGES, "GB_SIMGES")
        Me.GB_SIMGES.Controls.Add(Me.BT_Exp_BD)
        Me.GB_SIMGES.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GB_SIMGES.Name = "GB_SIMGES"
        Me.GB_SIMGES.TabStop = False
        '
        'BT_Exp_BD
        '
        resources.ApplyResources(Me.BT_Exp_BD, "BT_Exp_BD")
        Me.BT_Exp_BD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_Exp_BD.Name = "BT_Exp_BD"
        Me.BT_Exp_BD.UseVisualStyleBackColor = True
        '
        'BT_Tabla
        '
        resources.ApplyResources(Me.BT_Tabla, "BT_Tabla")
        Me.BT_Tabla.Name = "BT_Tabla"
        Me.BT_Tabla.UseVisualStyleBackColor = True
        '
        'GB_Gescal
        '
        resources.ApplyResources(Me.GB_Gescal, "GB_Gescal")
        Me.GB_Gescal.Controls.Add(Me.BT_GenerarGD)
        Me.GB_Gescal.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GB_Gescal.Name = "GB_Gescal"
        Me.GB_Gescal.TabStop = False
        '
        'BT_GenerarGD
        '
        resources.ApplyResources(Me.BT_GenerarGD, "BT_GenerarGD")
        Me.BT_GenerarGD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_GenerarGD.Name = "BT_GenerarGD"
        Me.BT_GenerarGD.UseVisualStyleBackColor = True
        '
        'BT_Mostrar
        '
        resources.ApplyResources(Me.BT_Mostrar, "BT_Mostrar")
        Me.BT_Mostrar.Name = "BT_Mostrar"
        Me.BT_Mostrar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Name = "Label4"
        '
        'CB_Agrupac
        '
        resources.ApplyResources(Me.CB_Agrupac, "CB_Agrupac")
        Me.CB_Agrupac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Agrupac.FormattingEnabled = True
        Me.CB_Agrupac.Items.AddRange(New Object() {resources.GetString("CB_Agrupac.Items"), resources.GetString("CB_Agrupac.Items1")})
        Me.CB_Agrupac.Name = "CB_Agrupac"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Name = "Label5"
        '
        'CB_Fexas
        '
        resources.ApplyResources(Me.CB_Fexas, "CB_Fexas")
        Me.CB_Fexas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Fexas.FormattingEnabled = True
        Me.CB_Fexas.Name = "CB_Fexas"
        '
        'Charter_Analisis
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GB_Analisis)
        Me.Name = "Charter_Analisis"
        Me.GB_Analisis.ResumeLayout(False)
        Me.GB_Analisis.PerformLayout()
        Me.GB_SIMGES.ResumeLayout(False)
        Me.GB_Gescal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_Analisis As System.Windows.Forms.GroupBox
    Friend WithEvents BT_Mostrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CB_Agrupac As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CB_Fexas As System.Windows.Forms.ComboBox
    Friend WithEvents GB_Gescal As System.Windows.Forms.GroupBox
    Friend WithEvents BT_GenerarGD As System.Windows.Forms.Button
    Friend WithEvents BT_Tabla As System.Windows.Forms.Button
    Friend WithEvents GB_SIMGES As System.Windows.Forms.GroupBox
    Friend WithEvents BT_Exp_BD As System.Windows.Forms.Button
    Friend WithEvents LB_mes3 As System.Windows.Forms.Label
    Friend WithEvents LB_mes2 As System.Windows.Forms.Label
    Friend WithEvents LB_mes1 As System.Windows.Forms.Label
    Friend WithEvents CB_MesIniAnyoHidro As System.Windows.Forms.ComboBox

End Class
