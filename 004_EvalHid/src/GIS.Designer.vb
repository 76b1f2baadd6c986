<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GIS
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
        Me.SpatialStatusStrip1 = New DotSpatial.Controls.SpatialStatusStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Legend1 = New DotSpatial.Controls.Legend()
        Me.Map1 = New DotSpatial.Controls.Map()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SpatialStatusStrip1
        '
        Me.SpatialStatusStrip1.Location = New System.Drawing.Point(0, 394)
        Me.SpatialStatusStrip1.Name = "SpatialStatusStrip1"
        Me.SpatialStatusStrip1.ProgressBar = Nothing
        Me.SpatialStatusStrip1.ProgressLabel = Nothing
        Me.SpatialStatusStrip1.Size = New System.Drawing.Size(773, 22)
        Me.SpatialStatusStrip1.TabIndex = 0
        Me.SpatialStatusStrip1.Text = "SpatialStatusStrip1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Legend1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Map1)
        Me.SplitContainer1.Size = New System.Drawing.Size(773, 394)
        Me.SplitContainer1.SplitterDistance = 227
        Me.SplitContainer1.TabIndex = 1
        '
        'Legend1
        '
        Me.Legend1.BackColor = System.Drawing.Color.White
        Me.Legend1.ControlRectangle = New System.Drawing.Rectangle(0, 0, 227, 394)
        Me.Legend1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Legend1.DocumentRectangle = New System.Drawing.Rectangle(0, 0, 187, 428)
        Me.Legend1.HorizontalScrollEnabled = True
        Me.Legend1.Indentation = 30
        Me.Legend1.IsInitialized = False
        Me.Legend1.Location = New System.Drawing.Point(0, 0)
        Me.Legend1.MinimumSize = New System.Drawing.Size(5, 5)
        Me.Legend1.Name = "Legend1"
        Me.Legend1.ProgressHandler = Nothing
        Me.Legend1.ResetOnResize = False
        Me.Legend1.SelectionFontColor = System.Drawing.Color.Black
        Me.Legend1.SelectionHighlight = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Legend1.Size = New System.Drawing.Size(227, 394)
        Me.Legend1.TabIndex = 0
        Me.Legend1.Text = "Legend1"
        Me.Legend1.VerticalScrollEnabled = True
        '
        'Map1
        '
        Me.Map1.AllowDrop = True
        Me.Map1.BackColor = System.Drawing.Color.White
        Me.Map1.CollectAfterDraw = False
        Me.Map1.CollisionDetection = False
        Me.Map1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map1.ExtendBuffer = False
        Me.Map1.FunctionMode = DotSpatial.Controls.FunctionMode.None
        Me.Map1.IsBusy = False
        Me.Map1.Legend = Me.Legend1
        Me.Map1.Location = New System.Drawing.Point(0, 0)
        Me.Map1.Name = "Map1"
        Me.Map1.ProgressHandler = Nothing
        Me.Map1.ProjectionModeDefine = DotSpatial.Controls.ActionMode.Prompt
        Me.Map1.ProjectionModeReproject = DotSpatial.Controls.ActionMode.Prompt
        Me.Map1.RedrawLayersWhileResizing = False
        Me.Map1.SelectionEnabled = True
        Me.Map1.Size = New System.Drawing.Size(542, 394)
        Me.Map1.TabIndex = 0
        '
        'GIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.SpatialStatusStrip1)
        Me.Name = "GIS"
        Me.Size = New System.Drawing.Size(773, 416)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SpatialStatusStrip1 As DotSpatial.Controls.SpatialStatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Legend1 As DotSpatial.Controls.Legend
    Friend WithEvents Map1 As DotSpatial.Controls.Map

End Class
