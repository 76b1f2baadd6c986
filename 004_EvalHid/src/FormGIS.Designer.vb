<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGIS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGIS))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Capa = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Quitar = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Atributos = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Select = New System.Windows.Forms.ToolStripButton()
        Me.TS_Prop = New System.Windows.Forms.ToolStripButton()
        Me.TS_Agregar = New System.Windows.Forms.ToolStripButton()
        Me.TSP_Desag = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Acuif = New System.Windows.Forms.ToolStripButton()
        Me.TSB_AsignarPDSup = New System.Windows.Forms.ToolStripButton()
        Me.Gis1 = New EvalHid.GIS()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Capa, Me.TSB_Quitar, Me.TSB_Atributos, Me.TSB_Select, Me.TS_Prop, Me.TS_Agregar, Me.TSP_Desag, Me.TSB_Acuif, Me.TSB_AsignarPDSup})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_Capa
        '
        Me.TSB_Capa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_Capa.Name = "TSB_Capa"
        resources.ApplyResources(Me.TSB_Capa, "TSB_Capa")
        '
        'TSB_Quitar
        '
        Me.TSB_Quitar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_Quitar.Name = "TSB_Quitar"
        resources.ApplyResources(Me.TSB_Quitar, "TSB_Quitar")
        '
        'TSB_Atributos
        '
        Me.TSB_Atributos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_Atributos.Name = "TSB_Atributos"
        resources.ApplyResources(Me.TSB_Atributos, "TSB_Atributos")
        '
        'TSB_Select
        '
        Me.TSB_Select.CheckOnClick = True
        Me.TSB_Select.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_Select.Name = "TSB_Select"
        resources.ApplyResources(Me.TSB_Select, "TSB_Select")
        '
        'TS_Prop
        '
        Me.TS_Prop.CheckOnClick = True
        Me.TS_Prop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TS_Prop.Name = "TS_Prop"
        resources.ApplyResources(Me.TS_Prop, "TS_Prop")
        '
        'TS_Agregar
        '
        Me.TS_Agregar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TS_Agregar.Name = "TS_Agregar"
        resources.ApplyResources(Me.TS_Agregar, "TS_Agregar")
        '
        'TSP_Desag
        '
        Me.TSP_Desag.CheckOnClick = True
        Me.TSP_Desag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSP_Desag.Name = "TSP_Desag"
        resources.ApplyResources(Me.TSP_Desag, "TSP_Desag")
        '
        'TSB_Acuif
        '
        Me.TSB_Acuif.CheckOnClick = True
        Me.TSB_Acuif.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_Acuif.Name = "TSB_Acuif"
        resources.ApplyResources(Me.TSB_Acuif, "TSB_Acuif")
        '
        'TSB_AsignarPDSup
        '
        Me.TSB_AsignarPDSup.CheckOnClick = True
        Me.TSB_AsignarPDSup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_AsignarPDSup.Name = "TSB_AsignarPDSup"
        resources.ApplyResources(Me.TSB_AsignarPDSup, "TSB_AsignarPDSup")
        '
        'Gis1
        '
        Me.Gis1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gis1.Name = "Gis1"
        '
        'FormGIS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.Gis1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FormGIS"
        resources.ApplyResources(Me, "$this")
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_Capa As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Quitar As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Atributos As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Select As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_Prop As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_Agregar As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSP_Desag As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Acuif As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_AsignarPDSup As System.Windows.Forms.ToolStripButton
    Friend WithEvents Gis1 As EvalHid.GIS
End Class
