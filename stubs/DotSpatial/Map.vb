' Stand-in for DotSpatial.Controls (not served by any registry here): a plain map control that
' draws shapefile polygons and points, highlights the selection, zooms to it, and selects the
' features under a click (or a dragged box) in select mode. Only the members EvalHid calls.
Namespace Controls

    Public Enum FunctionMode
        None
        [Select]
    End Enum

    Public Enum ActionMode
        Prompt
    End Enum

    Public Class Map
        Inherits Control

        Public ReadOnly Property Layers As MapLayerCollection
        Public Property FunctionMode As FunctionMode
        Public Property SelectionEnabled As Boolean = True
        ''' <summary>
        ''' These settings are only stored, and nothing here reads them; in DotSpatial,
        ''' ProjectionModeDefine and ProjectionModeReproject, for example, decide whether to prompt
        ''' when an added layer has no projection or a different one.
        ''' </summary>
        Public Property CollectAfterDraw As Boolean
        Public Property CollisionDetection As Boolean
        Public Property ExtendBuffer As Boolean
        Public Property IsBusy As Boolean
        Public Property ProgressHandler As Object
        Public Property ProjectionModeDefine As ActionMode
        Public Property ProjectionModeReproject As ActionMode
        Public Property RedrawLayersWhileResizing As Boolean
        Private leyenda As Legend
        Private vista As New Envelope()
        Private inicio As System.Drawing.Point
        Private ReadOnly colores() As Color = {Color.LightGreen, Color.Khaki, Color.LightSalmon, Color.Plum, Color.LightSteelBlue, Color.Red, Color.Blue}

        Public Sub New()
            Layers = New MapLayerCollection(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Legend As Legend
            Get
                Return leyenda
            End Get
            Set(ByVal value As Legend)
                leyenda = value
                CapasCambiadas()
            End Set
        End Property

        ''' <summary>Opens a shapefile and adds it as a polygon or point layer; Nothing for other shapes.</summary>
        Public Function AddLayer(ByVal path As String) As MapFeatureLayer
            Dim tipo As String = NetTopologySuite.IO.Esri.Shapefile.GetShapeType(path).ToString()
            Dim capa As MapFeatureLayer
            If tipo.StartsWith("Polygon") Then
                capa = New MapPolygonLayer(FeatureSet.Open(path))
            ElseIf tipo.Contains("Point") Then
                capa = New MapPointLayer(FeatureSet.Open(path))
            Else
                Return Nothing
            End If
            capa.Name = IO.Path.GetFileNameWithoutExtension(path)
            Layers.Add(capa)
            Return capa
        End Function

        Friend Sub CapasCambiadas()
            If Layers.Count = 1 Then ZoomToMaxExtent()
            If leyenda IsNot Nothing Then
                leyenda.Items.Clear()
                For Each capa In Layers
                    leyenda.Items.Add(capa.Name)
                Next
            End If
            Invalidate()
        End Sub

        Public Sub ZoomToMaxExtent()
            Dim zona As New Envelope()
            For Each capa In Layers
                zona.ExpandToInclude(capa.Extension())
            Next
            If Not zona.IsNull Then ZoomTo(zona)
        End Sub

        Friend Sub ZoomTo(ByVal zona As Envelope)
            vista = New Envelope(zona)
            vista.ExpandBy(Math.Max(Math.Max(zona.Width, zona.Height) * 0.05, 0.001))
            Invalidate()
        End Sub

        Public Sub ZoomOut()
            vista.ExpandBy(vista.Width / 2, vista.Height / 2)
            Invalidate()
        End Sub

        Private ReadOnly Property Escala As Double
            Get
                Return Math.Min(Math.Max(Width, 1) / vista.Width, Math.Max(Height, 1) / vista.Height)
            End Get
        End Property

        Friend Function APantalla(ByVal c As Coordinate) As PointF
            Return New PointF(CSng(Width / 2 + (c.X - vista.Centre.X) * Escala), CSng(Height / 2 - (c.Y - vista.Centre.Y) * Escala))
        End Function

        Friend Function AMundo(ByVal p As System.Drawing.Point) As Coordinate
            Return New Coordinate(vista.Centre.X + (p.X - Width / 2) / Escala, vista.Centre.Y - (p.Y - Height / 2) / Escala)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If vista.IsNull Then Return
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            For i = 0 To Layers.Count - 1
                Layers(i).Dibujar(e.Graphics, colores(i Mod colores.Length))
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            inicio = e.Location
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>In select mode the selection is made before MouseUp is raised, so handlers see it.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If FunctionMode = FunctionMode.Select AndAlso SelectionEnabled AndAlso e.Button = MouseButtons.Left AndAlso Not vista.IsNull Then
                Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(inicio.X, e.X), Math.Min(inicio.Y, e.Y), Math.Max(inicio.X, e.X), Math.Max(inicio.Y, e.Y))
                For Each capa In Layers
                    capa.SeleccionarEn(r, (ModifierKeys And (Keys.Shift Or Keys.Control)) <> 0)
                Next
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>The wheel zooms in or out around the cursor.</summary>
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If Not vista.IsNull Then
                Dim c As Coordinate = AMundo(e.Location)
                Dim f As Double = If(e.Delta > 0, 0.8, 1.25)
                vista = New Envelope(c.X + (vista.MinX - c.X) * f, c.X + (vista.MaxX - c.X) * f, c.Y + (vista.MinY - c.Y) * f, c.Y + (vista.MaxY - c.Y) * f)
                Invalidate()
            End If
            MyBase.OnMouseWheel(e)
        End Sub

    End Class

    ''' <summary>The list of the map's layers; its selected item is the chosen layer.</summary>
    Public Class Legend
        Inherits ListBox
        Public Property ControlRectangle As Rectangle
        Public Property DocumentRectangle As Rectangle
        Public Property HorizontalScrollEnabled As Boolean
        Public Property VerticalScrollEnabled As Boolean
        Public Property Indentation As Integer
        Public Property IsInitialized As Boolean
        Public Property ProgressHandler As Object
        Public Property ResetOnResize As Boolean
        Public Property SelectionFontColor As Color
        Public Property SelectionHighlight As Color
    End Class

    Public Class SpatialStatusStrip
        Inherits StatusStrip
        Public Property ProgressBar As ToolStripProgressBar
        Public Property ProgressLabel As ToolStripStatusLabel
    End Class

End Namespace
