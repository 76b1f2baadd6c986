' Grid of attribute rows tied to a map layer: choosing a row clears that layer's selection and
' selects the feature whose index matches the row's position in its table.
Partial Public Class Atributtes
    ''' <summary>
    ''' Index into FormGIS.Gis1.Map1.Layers for the layer shown in the grid; it must be set before a
    ''' row is chosen.
    ''' </summary>
    Public NumShape As Integer

    Public Sub New()
        InitializeComponent()
        AddHandler DG_Atributtes.SelectionChanged, AddressOf DG_Atributtes_SelectionChanged
    End Sub

    ''' <summary>Selects on the map, in layer NumShape, the feature of the chosen row.</summary>
    Private Sub DG_Atributtes_SelectionChanged(sender As Object, e As EventArgs)
        ' Exits when no row is current or the row has no bound data.
        If DG_Atributtes.CurrentRow Is Nothing Then Exit Sub
        If DG_Atributtes.CurrentRow.DataBoundItem Is Nothing Then Exit Sub
        Dim fila As DataRow = CType(DG_Atributtes.CurrentRow.DataBoundItem, DataRowView).Row
        Dim capa As DotSpatial.Controls.MapFeatureLayer = FormGIS.Gis1.Map1.Layers(NumShape)
        capa.ClearSelection()
        ' The DataTable position serves as the feature index, so the table rows must follow the
        ' layer's feature order.
        capa.Select(fila.Table.Rows.IndexOf(fila))
    End Sub
End Class
