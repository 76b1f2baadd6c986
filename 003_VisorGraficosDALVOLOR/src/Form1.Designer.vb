<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TB_Menus = New System.Windows.Forms.TabControl()
        Me.TP_Add = New System.Windows.Forms.TabPage()
        Me.Add = New Visor_Graficos_DALVOLOR.Charter_Add()
        Me.TP_Observed = New System.Windows.Forms.TabPage()
        Me.Observados = New Visor_Graficos_DALVOLOR.Charter_Observados()
        Me.TP_Edition = New System.Windows.Forms.TabPage()
        Me.Edicion = New Visor_Graficos_DALVOLOR.Charter_Edicion()
        Me.TP_Options = New System.Windows.Forms.TabPage()
        Me.Opciones = New Visor_Graficos_DALVOLOR.Charter_Opciones()
        Me.TP_Analysis = New System.Windows.Forms.TabPage()
        Me.Analisis = New Visor_Graficos_DALVOLOR.Charter_Analisis()
        Me.Grafico = New Visor_Graficos_DALVOLOR.Charter_Grafico()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TB_Menus.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Menus)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grafico)
        Me.SplitContainer1.SplitterDistance = 290
        '
        'TB_Menus
        '
        resources.ApplyResources(Me.TB_Menus, "TB_Menus")
        Me.TB_Menus.Controls.Add(Me.TP_Add)
        Me.TB_Menus.Controls.Add(Me.TP_Observed)
        Me.TB_Menus.Controls.Add(Me.TP_Edition)
        Me.TB_Menus.Controls.Add(Me.TP_Options)
        Me.TB_Menus.Controls.Add(Me.TP_Analysis)
        Me.TB_Menus.Name = "TB_Menus"
        Me.TB_Menus.SelectedIndex = 0
        '
        'TP_Add, TP_Observed, TP_Edition, TP_Options and TP_Analysis each hold one module.
        '
        resources.ApplyResources(Me.TP_Add, "TP_Add")
        Me.TP_Add.Controls.Add(Me.Add)
        Me.TP_Add.Name = "TP_Add"
        resources.ApplyResources(Me.Add, "Add")
        Me.Add.Name = "Add"
        resources.ApplyResources(Me.TP_Observed, "TP_Observed")
        Me.TP_Observed.Controls.Add(Me.Observados)
        Me.TP_Observed.Name = "TP_Observed"
        resources.ApplyResources(Me.Observados, "Observados")
        Me.Observados.Name = "Observados"
        resources.ApplyResources(Me.TP_Edition, "TP_Edition")
        Me.TP_Edition.Controls.Add(Me.Edicion)
        Me.TP_Edition.Name = "TP_Edition"
        resources.ApplyResources(Me.Edicion, "Edicion")
        Me.Edicion.Name = "Edicion"
        resources.ApplyResources(Me.TP_Options, "TP_Options")
        Me.TP_Options.Controls.Add(Me.Opciones)
        Me.TP_Options.Name = "TP_Options"
        resources.ApplyResources(Me.Opciones, "Opciones")
        Me.Opciones.Name = "Opciones"
        resources.ApplyResources(Me.TP_Analysis, "TP_Analysis")
        Me.TP_Analysis.Controls.Add(Me.Analisis)
        Me.TP_Analysis.Name = "TP_Analysis"
        resources.ApplyResources(Me.Analisis, "Analisis")
        Me.Analisis.Name = "Analisis"
        '
        'Grafico
        '
        resources.ApplyResources(Me.Grafico, "Grafico")
        Me.Grafico.Name = "Grafico"
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "Form1"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TB_Menus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TB_Menus As System.Windows.Forms.TabControl
    Friend WithEvents TP_Add As System.Windows.Forms.TabPage
    Friend WithEvents TP_Observed As System.Windows.Forms.TabPage
    Friend WithEvents TP_Edition As System.Windows.Forms.TabPage
    Friend WithEvents TP_Options As System.Windows.Forms.TabPage
    Friend WithEvents TP_Analysis As System.Windows.Forms.TabPage
    Friend WithEvents Add As Visor_Graficos_DALVOLOR.Charter_Add
    Friend WithEvents Observados As Visor_Graficos_DALVOLOR.Charter_Observados
    Friend WithEvents Edicion As Visor_Graficos_DALVOLOR.Charter_Edicion
    Friend WithEvents Opciones As Visor_Graficos_DALVOLOR.Charter_Opciones
    Friend WithEvents Analisis As Visor_Graficos_DALVOLOR.Charter_Analisis
    Friend WithEvents Grafico As Visor_Graficos_DALVOLOR.Charter_Grafico

End Class
