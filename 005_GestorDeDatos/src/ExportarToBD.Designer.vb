<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportarToBD
    Inherits System.Windows.Forms.UserControl

    'UserControl remplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportarToBD))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LB_BD = New System.Windows.Forms.Label
        Me.RB_Externa = New System.Windows.Forms.RadioButton
        Me.RB_DALVOLOR = New System.Windows.Forms.RadioButton
        Me.BT_Exportar = New System.Windows.Forms.Button
        Me.GB_Resultados = New System.Windows.Forms.GroupBox
        Me.CB_ParamControl = New System.Windows.Forms.CheckBox
        Me.CB_Acuiferos = New System.Windows.Forms.CheckBox
        Me.CB_Recargas = New System.Windows.Forms.CheckBox
        Me.CB_Bombeos = New System.Windows.Forms.CheckBox
        Me.CB_Aporta = New System.Windows.Forms.CheckBox
        Me.CB_Retorno = New System.Windows.Forms.CheckBox
        Me.CB_rio3 = New System.Windows.Forms.CheckBox
        Me.CB_rio2 = New System.Windows.Forms.CheckBox
        Me.CB_rio1 = New System.Windows.Forms.CheckBox
        Me.CB_Centrales = New System.Windows.Forms.CheckBox
        Me.CB_Tomas = New System.Windows.Forms.CheckBox
        Me.CB_Demandas = New System.Windows.Forms.CheckBox
        Me.CB_Embalses = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GB_Resultados.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.LB_BD)
        Me.GroupBox1.Controls.Add(Me.RB_Externa)
        Me.GroupBox1.Controls.Add(Me.RB_DALVOLOR)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'LB_BD
        '
        resources.ApplyResources(Me.LB_BD, "LB_BD")
        Me.LB_BD.Name = "LB_BD"
        '
        'RB_Externa
        '
        resources.ApplyResources(Me.RB_Externa, "RB_Externa")
        Me.RB_Externa.Name = "RB_Externa"
        Me.RB_Externa.UseVisualStyleBackColor = True
        '
        'RB_DALVOLOR
        '
        resources.ApplyResources(Me.RB_DALVOLOR, "RB_DALVOLOR")
        Me.RB_DALVOLOR.Checked = True
        Me.RB_DALVOLOR.Name = "RB_DALVOLOR"
        Me.RB_DALVOLOR.TabStop = True
        Me.RB_DALVOLOR.UseVisualStyleBackColor = True
        '
        'BT_Exportar
        '
        resources.ApplyResources(Me.BT_Exportar, "BT_Exportar")
        Me.BT_Exportar.Name = "BT_Exportar"
        Me.BT_Exportar.UseVisualStyleBackColor = True
        '
        'GB_Resultados
        '
        resources.ApplyResources(Me.GB_Resultados, "GB_Resultados")
        Me.GB_Resultados.Controls.Add(Me.CB_ParamControl)
        Me.GB_Resultados.Controls.Add(Me.CB_Acuiferos)
        Me.GB_Resultados.Controls.Add(Me.CB_Recargas)
        Me.GB_Resultados.Controls.Add(Me.CB_Bombeos)
        Me.GB_Resultados.Controls.Add(Me.CB_Aporta)
        Me.GB_Resultados.Controls.Add(Me.CB_Retorno)
        Me.GB_Resultados.Controls.Add(Me.CB_rio3)
        Me.GB_Resultados.Controls.Add(Me.CB_rio2)
        Me.GB_Resultados.Controls.Add(Me.CB_rio1)
        Me.GB_Resultados.Controls.Add(Me.CB_Centrales)
        Me.GB_Resultados.Controls.Add(Me.CB_Tomas)
        Me.GB_Resultados.Controls.Add(Me.CB_Demandas)
        Me.GB_Resultados.Controls.Add(Me.CB_Embalses)
        Me.GB_Resultados.Name = "GB_Resultados"
        Me.GB_Resultados.TabStop = False
        '
        'CB_ParamControl
        '
        resources.ApplyResources(Me.CB_ParamControl, "CB_ParamControl")
        Me.CB_ParamControl.Name = "CB_ParamControl"
        Me.CB_ParamControl.UseVisualStyleBackColor = True
        '
        'CB_Acuiferos
        '
        resources.ApplyResources(Me.CB_Acuiferos, "CB_Acuiferos")
        Me.CB_Acuiferos.Name = "CB_Acuiferos"
        Me.CB_Acuiferos.UseVisualStyleBackColor = True
        '
        'CB_Recargas
        '
        resources.ApplyResources(Me.CB_Recargas, "CB_Recargas")
        Me.CB_Recargas.Name = "CB_Recargas"
        Me.CB_Recargas.UseVisualStyleBackColor = True
        '
        'CB_Bombeos
        '
        resources.ApplyResources(Me.CB_Bombeos, "CB_Bombeos")
        Me.CB_Bombeos.Name = "CB_Bombeos"
        Me.CB_Bombeos.UseVisualStyleBackColor = True
        '
        'CB_Aporta
        '
        resources.ApplyResources(Me.CB_Aporta, "CB_Aporta")
        Me.CB_Aporta.Name = "CB_Aporta"
        Me.CB_Aporta.UseVisualStyleBackColor = True
        '
        'CB_Retorno
        '
        resources.ApplyResources(Me.CB_Retorno, "CB_Retorno")
        Me.CB_Retorno.Name = "CB_Retorno"
        Me.CB_Retorno.UseVisualStyleBackColor = True
        '
        'CB_rio3
        '
        resources.ApplyResources(Me.CB_rio3, "CB_rio3")
        Me.CB_rio3.Name = "CB_rio3"
        Me.CB_rio3.UseVisualStyleBackColor = True
        '
        'CB_rio2
        '
        resources.ApplyResources(Me.CB_rio2, "CB_rio2")
        Me.CB_rio2.Name = "CB_rio2"
        Me.CB_rio2.UseVisualStyleBackColor = True
        '
        'CB_rio1
        '
        resources.ApplyResources(Me.CB_rio1, "CB_rio1")
        Me.CB_rio1.Name = "CB_rio1"
        Me.CB_rio1.UseVisualStyleBackColor = True
        '
        'CB_Centrales
        '
        resources.ApplyResources(Me.CB_Centrales, "CB_Centrales")
        Me.CB_Centrales.Name = "CB_Centrales"
        Me.CB_Centrales.UseVisualStyleBackColor = True
        '
        'CB_Tomas
        '
        resources.ApplyResources(Me.CB_Tomas, "CB_Tomas")
        Me.CB_Tomas.Name = "CB_Tomas"
        Me.CB_Tomas.UseVisualStyleBackColor = True
        '
        'CB_Demandas
        '
        resources.ApplyResources(Me.CB_Demandas, "CB_Demandas")
        Me.CB_Demandas.Name = "CB_Demandas"
        Me.CB_Demandas.UseVisualStyleBackColor = True
        '
        'CB_Embalses
        '
        resources.ApplyResources(Me.CB_Embalses, "CB_Embalses")
        Me.CB_Embalses.Name = "CB_Embalses"
        Me.CB_Embalses.UseVisualStyleBackColor = True
        '
        'ExportarToBD
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GB_Resultados)
        Me.Controls.Add(Me.BT_Exportar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ExportarToBD"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB_Resultados.ResumeLayout(False)
        Me.GB_Resultados.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Externa As System.Windows.Forms.RadioButton
    Friend WithEvents RB_DALVOLOR As System.Windows.Forms.RadioButton
    Friend WithEvents BT_Exportar As System.Windows.Forms.Button
    Friend WithEvents GB_Resultados As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Acuiferos As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Recargas As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bombeos As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Aporta As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Retorno As System.Windows.Forms.CheckBox
    Friend WithEvents CB_rio3 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_rio2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_rio1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Centrales As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Tomas As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Demandas As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Embalses As System.Windows.Forms.CheckBox
    Friend WithEvents LB_BD As System.Windows.Forms.Label
    Friend WithEvents CB_ParamControl As System.Windows.Forms.CheckBox

End Class
