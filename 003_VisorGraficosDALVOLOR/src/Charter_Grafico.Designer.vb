<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charter_Grafico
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charter_Grafico))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LimpiarGráficoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CargarPlantillaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GuardarPlantillaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopiarAlPortapapelesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopiarImagenEnPortapapelesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportarImagenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestablecerZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CMS_Leyenda = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BorrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OcultarMostrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopiarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BT_Refresh = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BT_Table = New System.Windows.Forms.Button
        Me.LB_Message = New System.Windows.Forms.Label
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.CMS_Leyenda.SuspendLayout()
        Me.SuspendLayout()
        '
        'Chart1
        '
        resources.ApplyResources(Me.Chart1, "Chart1")
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Chart1.Name = "Chart1"
        Me.ToolTip1.SetToolTip(Me.Chart1, resources.GetString("Chart1.ToolTip"))
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LimpiarGráficoToolStripMenuItem, Me.CargarPlantillaToolStripMenuItem, Me.GuardarPlantillaToolStripMenuItem, Me.CopiarAlPortapapelesToolStripMenuItem, Me.CopiarImagenEnPortapapelesToolStripMenuItem, Me.ExportarImagenToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.RestablecerZoomToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ToolTip1.SetToolTip(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.ToolTip"))
        '
        'LimpiarGráficoToolStripMenuItem
        '
        resources.ApplyResources(Me.LimpiarGráficoToolStripMenuItem, "LimpiarGráficoToolStripMenuItem")
        Me.LimpiarGráficoToolStripMenuItem.Name = "LimpiarGráficoToolStripMenuItem"
        '
        'CargarPlantillaToolStripMenuItem
        '
        resources.ApplyResources(Me.CargarPlantillaToolStripMenuItem, "CargarPlantillaToolStripMenuItem")
        Me.CargarPlantillaToolStripMenuItem.Name = "CargarPlantillaToolStripMenuItem"
        '
        'GuardarPlantillaToolStripMenuItem
        '
        resources.ApplyResources(Me.GuardarPlantillaToolStripMenuItem, "GuardarPlantillaToolStripMenuItem")
        Me.GuardarPlantillaToolStripMenuItem.Name = "GuardarPlantillaToolStripMenuItem"
        '
        'CopiarAlPortapapelesToolStripMenuItem
        '
        resources.ApplyResources(Me.CopiarAlPortapapelesToolStripMenuItem, "CopiarAlPortapapelesToolStripMenuItem")
        Me.CopiarAlPortapapelesToolStripMenuItem.Name = "CopiarAlPortapapelesToolStripMenuItem"
        '
        'CopiarImagenEnPortapapelesToolStripMenuItem
        '
        resources.ApplyResources(Me.CopiarImagenEnPortapapelesToolStripMenuItem, "CopiarImagenEnPortapapelesToolStripMenuItem")
        Me.CopiarImagenEnPortapapelesToolStripMenuItem.Name = "CopiarImagenEnPortapapelesToolStripMenuItem"
        '
        'ExportarImagenToolStripMenuItem
        '
        resources.ApplyResources(Me.ExportarImagenToolStripMenuItem, "ExportarImagenToolStripMenuItem")
        Me.ExportarImagenToolStripMenuItem.Name = "ExportarImagenToolStripMenuItem"
        '
        'ImprimirToolStripMenuItem
        '
        resources.ApplyResources(Me.ImprimirToolStripMenuItem, "ImprimirToolStripMenuItem")
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        '
        'RestablecerZoomToolStripMenuItem
        '
        resources.ApplyResources(Me.RestablecerZoomToolStripMenuItem, "RestablecerZoomToolStripMenuItem")
        Me.RestablecerZoomToolStripMenuItem.Name = "RestablecerZoomToolStripMenuItem"
        '
        'CMS_Leyenda
        '
        resources.ApplyResources(Me.CMS_Leyenda, "CMS_Leyenda")
        Me.CMS_Leyenda.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarToolStripMenuItem, Me.BorrarToolStripMenuItem, Me.OcultarMostrarToolStripMenuItem, Me.CopiarToolStripMenuItem})
        Me.CMS_Leyenda.Name = "CMS_Leyenda"
        Me.ToolTip1.SetToolTip(Me.CMS_Leyenda, resources.GetString("CMS_Leyenda.ToolTip"))
        '
        'EditarToolStripMenuItem
        '
        resources.ApplyResources(Me.EditarToolStripMenuItem, "EditarToolStripMenuItem")
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        '
        'BorrarToolStripMenuItem
        '
        resources.ApplyResources(Me.BorrarToolStripMenuItem, "BorrarToolStripMenuItem")
        Me.BorrarToolStripMenuItem.Name = "BorrarToolStripMenuItem"
        '
        'OcultarMostrarToolStripMenuItem
        '
        resources.ApplyResources(Me.OcultarMostrarToolStripMenuItem, "OcultarMostrarToolStripMenuItem")
        Me.OcultarMostrarToolStripMenuItem.Name = "OcultarMostrarToolStripMenuItem"
        '
        'CopiarToolStripMenuItem
        '
        resources.ApplyResources(Me.CopiarToolStripMenuItem, "CopiarToolStripMenuItem")
        Me.CopiarToolStripMenuItem.Name = "CopiarToolStripMenuItem"
        '
        'BT_Refresh
        '
        resources.ApplyResources(Me.BT_Refresh, "BT_Refresh")
        Me.BT_Refresh.BackColor = System.Drawing.Color.Transparent
        Me.BT_Refresh.Name = "BT_Refresh"
        Me.ToolTip1.SetToolTip(Me.BT_Refresh, resources.GetString("BT_Refresh.ToolTip"))
        Me.BT_Refresh.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        '
        'BT_Table
        '
        resources.ApplyResources(Me.BT_Table, "BT_Table")
        Me.BT_Table.BackColor = System.Drawing.Color.Transparent
        Me.BT_Table.Name = "BT_Table"
        Me.ToolTip1.SetToolTip(Me.BT_Table, resources.GetString("BT_Table.ToolTip"))
        Me.BT_Table.UseVisualStyleBackColor = True
        '
        'LB_Message
        '
        resources.ApplyResources(Me.LB_Message, "LB_Message")
        Me.LB_Message.BackColor = System.Drawing.Color.White
        Me.LB_Message.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_Message.Name = "LB_Message"
        Me.ToolTip1.SetToolTip(Me.LB_Message, resources.GetString("LB_Message.ToolTip"))
        '
        'Charter_Grafico
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LB_Message)
        Me.Controls.Add(Me.BT_Table)
        Me.Controls.Add(Me.BT_Refresh)
        Me.Controls.Add(Me.Chart1)
        Me.Name = "Charter_Grafico"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.CMS_Leyenda.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarImagenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopiarAlPortapapelesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargarPlantillaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarPlantillaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS_Leyenda As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BorrarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OcultarMostrarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BT_Refresh As System.Windows.Forms.Button
    Friend WithEvents CopiarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestablecerZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LimpiarGráficoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BT_Table As System.Windows.Forms.Button
    Friend WithEvents CopiarImagenEnPortapapelesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LB_Message As System.Windows.Forms.Label

End Class
