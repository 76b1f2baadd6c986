' Stand-in for the DotSpatial map layers (not served by any registry here): a shapefile's polygons
' or points, drawn plainly, with the selection calls EvalHid makes.
Namespace Controls

    ''' <summary>The map's layers, in drawing order; adding or removing one redraws the map.</summary>
    Public Class MapLayerCollection
        Inherits System.Collections.ObjectModel.Collection(Of MapFeatureLayer)

        Private ReadOnly mapa As Map

        Friend Sub New(ByVal m As Map)
            mapa = m
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As MapFeatureLayer)
            MyBase.InsertItem(index, item)
            item.Mapa = mapa
            mapa.CapasCambiadas()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            mapa.CapasCambiadas()
        End Sub
    End Class

    Public MustInherit Class MapFeatureLayer

        Public Property Name As String
        Public ReadOnly Property DataSet As IFeatureSet
        Public ReadOnly Property Selection As ISelection
        Friend Mapa As Map
        Protected ReadOnly Geometrias As List(Of Geometry)
        Protected ReadOnly Indices As List(Of Integer)

        Protected Sub New(ByVal fs As IFeatureSet)
            DataSet = fs
            Selection = New IndexSelection(fs)
            Indices = CType(Selection, IndexSelection).Indices
            Geometrias = CType(fs, FeatureSet).Geometries
        End Sub

        ''' <summary>Replaces the selection with the rows that match a DataTable filter.</summary>
        Public Sub SelectByAttribute(ByVal filterExpression As String)
            Indices.Clear()
            For Each fila As DataRow In DataSet.DataTable.Select(filterExpression)
                Indices.Add(DataSet.DataTable.Rows.IndexOf(fila))
            Next
            Mapa?.Invalidate()
        End Sub

        Public Sub [Select](ByVal index As Integer)
            If Not Indices.Contains(index) Then Indices.Add(index)
            Mapa?.Invalidate()
        End Sub

        Public Sub ClearSelection()
            Indices.Clear()
            Mapa?.Invalidate()
        End Sub

        Public Sub ZoomToSelectedFeatures()
            Dim zona As New Envelope()
            For Each i In Indices
                If Geometrias(i) IsNot Nothing Then zona.ExpandToInclude(Geometrias(i).EnvelopeInternal)
            Next
            If Not zona.IsNull Then Mapa.ZoomTo(zona)
        End Sub

        Friend Function Extension() As Envelope
            Dim zona As New Envelope()
            For Each g In Geometrias
                If g IsNot Nothing Then zona.ExpandToInclude(g.EnvelopeInternal)
            Next
            Return zona
        End Function

        ''' <summary>Selects the features that touch a screen rectangle, widened by Tolerancia pixels.</summary>
        Friend Sub SeleccionarEn(ByVal r As Rectangle, ByVal anyadir As Boolean)
            r.Inflate(Tolerancia, Tolerancia)
            Dim zona As Geometry = Geometrias.FirstOrDefault(Function(g) g IsNot Nothing)?.Factory.ToGeometry(New Envelope(Mapa.AMundo(r.Location), Mapa.AMundo(New System.Drawing.Point(r.Right, r.Bottom))))
            If Not anyadir Then Indices.Clear()
            For i = 0 To Geometrias.Count - 1
                If Geometrias(i) IsNot Nothing AndAlso Not Indices.Contains(i) AndAlso Geometrias(i).Intersects(zona) Then Indices.Add(i)
            Next
        End Sub

        Protected MustOverride ReadOnly Property Tolerancia As Integer
        Friend MustOverride Sub Dibujar(ByVal g As Graphics, ByVal color As Color)

    End Class

    Public Class MapPolygonLayer
        Inherits MapFeatureLayer

        Public Sub New(ByVal fs As IFeatureSet)
            MyBase.New(fs)
        End Sub

        Protected Overrides ReadOnly Property Tolerancia As Integer = 0

        ''' <summary>
        ''' Every polygon is filled with the colour the map passes for this layer's position, or
        ''' cyan when selected; DotSpatial draws a layer through its own symbolizer and selection
        ''' symbolizer instead.
        ''' </summary>
        Friend Overrides Sub Dibujar(ByVal g As Graphics, ByVal color As Color)
            For i = 0 To Geometrias.Count - 1
                If Geometrias(i) Is Nothing Then Continue For
                Using ruta As New GraphicsPath(FillMode.Alternate), relleno As New SolidBrush(If(Indices.Contains(i), Color.Cyan, color))
                    For n = 0 To Geometrias(i).NumGeometries - 1
                        Dim pol As Polygon = Geometrias(i).GetGeometryN(n)
                        ruta.AddPolygon(pol.ExteriorRing.Coordinates.Select(AddressOf Mapa.APantalla).ToArray())
                        For Each hueco In pol.Holes
                            ruta.AddPolygon(hueco.Coordinates.Select(AddressOf Mapa.APantalla).ToArray())
                        Next
                    Next
                    g.FillPath(relleno, ruta)
                    g.DrawPath(Pens.DimGray, ruta)
                End Using
            Next
        End Sub
    End Class

    Public Class MapPointLayer
        Inherits MapFeatureLayer

        Public Sub New(ByVal fs As IFeatureSet)
            MyBase.New(fs)
        End Sub

        Protected Overrides ReadOnly Property Tolerancia As Integer = 4

        ''' <summary>
        ''' Points are fixed circles of radius 4, or 6 when selected, rather than drawn by a point
        ''' symbolizer as in DotSpatial.
        ''' </summary>
        Friend Overrides Sub Dibujar(ByVal g As Graphics, ByVal color As Color)
            For i = 0 To Geometrias.Count - 1
                If Geometrias(i) Is Nothing Then Continue For
                Dim r As Integer = If(Indices.Contains(i), 6, 4)
                Using relleno As New SolidBrush(If(Indices.Contains(i), Color.Cyan, color))
                    For Each c In Geometrias(i).Coordinates
                        Dim p As PointF = Mapa.APantalla(c)
                        g.FillEllipse(relleno, p.X - r, p.Y - r, 2 * r, 2 * r)
                        g.DrawEllipse(Pens.Black, p.X - r, p.Y - r, 2 * r, 2 * r)
                    Next
                End Using
            Next
        End Sub
    End Class

End Namespace
