''' <summary>
''' The map window: it hosts the GIS control, adds shapefile layers, remembers which layer and
''' columns hold the sub-basins, outlets and aquifers, and saves the layers to Shapes_[db].xml in
''' the project folder so they come back when it opens again.
''' </summary>
Public Class FormGIS

    Private DT_cuencas As DataTable 'Subcuencas del proyecto
    Private DT_acuif As DataTable
    Private DT_desag As DataTable
    Public NewInfoAgregar, NewInfoAgregarAcuif, NewInfoAgregarDesag As Boolean
    Public numLayer As Integer = -1 'Capa de subcuencas
    Public numLayerAcuif As Integer = -1 'Capa de acuíferos
    Public numLayerDesag As Integer = -1 'Capa de puntos de desagüe
    Public C_name, C_area, C_code As String
    Public C_name_acuif, C_code_acuif As String
    Public C_name_desag, C_code_desag As String

    Public WriteOnly Property Dame_DT() As DataTable
        Set(ByVal value As DataTable)
            DT_cuencas = value
        End Set
    End Property

    Public WriteOnly Property Dame_DT_acuif() As DataTable
        Set(ByVal value As DataTable)
            DT_acuif = value
        End Set
    End Property

    Public WriteOnly Property Dame_DT_desag() As DataTable
        Set(ByVal value As DataTable)
            DT_desag = value
        End Set
    End Property

    Private Sub FormGIS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Gis1.dameFormGIS = Me
        AddHandler Gis1.Map1.MouseUp, AddressOf Map1_MouseUp
        CargaCapas()
    End Sub

    Private Sub FormGIS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        guardaCapas()
    End Sub

    Private Function RutaCapas() As String
        Return Form1.rutadirectorio & "\Shapes_" & System.IO.Path.GetFileNameWithoutExtension(Form1.rutaBD) & ".xml"
    End Function

    ''' <summary>
    ''' Writes the layers' shapefiles and the chosen layers and columns. Form1_UnLoad then keeps or
    ''' restores this file through its .bak copy.
    ''' </summary>
    Public Sub guardaCapas()
        Dim capas As New XElement("Capas")
        For Each c In Gis1.Map1.Layers
            capas.Add(New XElement("Capa", c.DataSet.Filename))
        Next
        capas.Add(CapaElegida("Subcuencas", numLayer, C_name, C_code))
        capas.Element("Subcuencas").SetAttributeValue("area", C_area)
        capas.Add(CapaElegida("Acuiferos", numLayerAcuif, C_name_acuif, C_code_acuif))
        capas.Add(CapaElegida("Desagues", numLayerDesag, C_name_desag, C_code_desag))
        capas.Save(RutaCapas())
    End Sub

    ''' <summary>A chosen layer with its name and code columns; a column not chosen is left out.</summary>
    Private Function CapaElegida(ByVal elemento As String, ByVal capa As Integer, ByVal nombre As String, ByVal codigo As String) As XElement
        CapaElegida = New XElement(elemento)
        CapaElegida.SetAttributeValue("capa", capa)
        CapaElegida.SetAttributeValue("nombre", nombre)
        CapaElegida.SetAttributeValue("codigo", codigo)
    End Function

    ''' <summary>
    ''' Loads the layers saved for this project. The chosen layers and columns come back only when
    ''' every layer loaded, since their positions would no longer match otherwise.
    ''' </summary>
    Private Sub CargaCapas()
        If Not System.IO.File.Exists(RutaCapas()) Then Return
        Dim capas As XElement = XElement.Load(RutaCapas())
        Dim noEncontradas As String = ""
        Dim noCargadas As String = ""
        For Each capa In capas.Elements("Capa")
            If Not System.IO.File.Exists(capa.Value) Then
                noEncontradas &= vbCrLf & capa.Value
            ElseIf Not AnyadeCapa(capa.Value, False) Then
                noCargadas &= vbCrLf & capa.Value
            End If
        Next
        If noEncontradas <> "" Then MsgBox(My.Resources.CapasNoEncontradas & noEncontradas, , My.Resources.atencion)
        If noCargadas <> "" Then MsgBox(My.Resources.CapasNoCargadas & noCargadas, , My.Resources.atencion)
        If noEncontradas & noCargadas <> "" Then Return
        numLayer = CStr(capas.Element("Subcuencas").Attribute("capa"))
        C_name = CStr(capas.Element("Subcuencas").Attribute("nombre"))
        C_area = CStr(capas.Element("Subcuencas").Attribute("area"))
        C_code = CStr(capas.Element("Subcuencas").Attribute("codigo"))
        numLayerAcuif = CStr(capas.Element("Acuiferos").Attribute("capa"))
        C_name_acuif = CStr(capas.Element("Acuiferos").Attribute("nombre"))
        C_code_acuif = CStr(capas.Element("Acuiferos").Attribute("codigo"))
        numLayerDesag = CStr(capas.Element("Desagues").Attribute("capa"))
        C_name_desag = CStr(capas.Element("Desagues").Attribute("nombre"))
        C_code_desag = CStr(capas.Element("Desagues").Attribute("codigo"))
        PasaInfoGis()
    End Sub

    ''' <summary>Adds a shapefile to the map; with avisar, a failure is shown to the user.</summary>
    Private Function AnyadeCapa(ByVal ruta As String, ByVal avisar As Boolean) As Boolean
        Try
            If Gis1.Map1.AddLayer(ruta) IsNot Nothing Then Return True
            If avisar Then MsgBox(My.Resources.NoReconoceShape & vbCrLf & ruta, , My.Resources.atencion)
        Catch ex As Exception
            If avisar Then MsgBox(My.Resources.errorCargarShape & vbCrLf & ruta, , My.Resources.atencion)
        End Try
        Return False
    End Function

    ''' <summary>True when layer n exists, is of the given kind and has the code column.</summary>
    Private Function CapaValida(ByVal n As Integer, ByVal tipo As Type, ByVal columna As String) As Boolean
        Return n >= 0 AndAlso n < Gis1.Map1.Layers.Count AndAlso tipo.IsInstanceOfType(Gis1.Map1.Layers(n)) _
            AndAlso Gis1.Map1.Layers(n).DataSet.DataTable.Columns.Contains(columna)
    End Function

    ''' <summary>
    ''' Makes sure the sub-basin layer and its name, area and code columns are known, asking for
    ''' them (InfoAgregarSubCuenc) when they are not. NewInfoAgregar tells whether they are.
    ''' </summary>
    Public Sub LlamarFormInfo()
        NewInfoAgregar = CapaValida(numLayer, GetType(DotSpatial.Controls.MapPolygonLayer), C_code)
        If NewInfoAgregar Or Gis1.Map1.Layers.Count = 0 Then Return
        Dim info As New InfoAgregarSubCuenc
        info.DameGIS = Gis1.Map1
        info.ShowDialog()
        NewInfoAgregar = info.SeleccLayer
        If NewInfoAgregar Then
            numLayer = info.LayerSubCuenc
            C_name = info.ColumnName
            C_area = info.ColumnArea
            C_code = info.ColumnCode
        End If
    End Sub

    ''' <summary>The same for the aquifer point layer (InfoAgregarAcuif).</summary>
    Public Sub LlamarFormInfoAcuif()
        NewInfoAgregarAcuif = CapaValida(numLayerAcuif, GetType(DotSpatial.Controls.MapPointLayer), C_code_acuif)
        If NewInfoAgregarAcuif Or Gis1.Map1.Layers.Count = 0 Then Return
        Dim info As New InfoAgregarAcuif
        info.DameGIS = Gis1.Map1
        info.ShowDialog()
        NewInfoAgregarAcuif = info.SeleccLayer
        If NewInfoAgregarAcuif Then
            numLayerAcuif = info.LayerAcuif
            C_name_acuif = info.ColumnName
            C_code_acuif = info.ColumnCode
        End If
    End Sub

    ''' <summary>The same for the outlet point layer (InfoAgregarDesag).</summary>
    Public Sub LlamarFormInfoDesag()
        NewInfoAgregarDesag = CapaValida(numLayerDesag, GetType(DotSpatial.Controls.MapPointLayer), C_code_desag)
        If NewInfoAgregarDesag Or Gis1.Map1.Layers.Count = 0 Then Return
        Dim info As New InfoAgregarDesag
        info.DameGIS = Gis1.Map1
        info.ShowDialog()
        NewInfoAgregarDesag = info.SeleccLayer
        If NewInfoAgregarDesag Then
            numLayerDesag = info.LayerDesag
            C_name_desag = info.ColumnName
            C_code_desag = info.ColumnCode
        End If
    End Sub

    ''' <summary>
    ''' Adds the polygon in dt (its name, area and code columns) as a new sub-basin: the grid row
    ''' through GuardaCuencas, and its APO_CUENCAS row with the polygon's area and code.
    ''' </summary>
    Public Sub NewCuencas(ByVal dt As DataTable)
        Dim codigo As Integer = 1
        If DT_cuencas.Rows.Count > 0 Then codigo = DT_cuencas.Compute("MAX(CodElemento)", "") + 1
        Dim fila As DataRow = DT_cuencas.NewRow()
        fila("CodElemento") = codigo
        fila("NomElem") = dt.Rows(0)(Gis1.C_Name).ToString
        DT_cuencas.Rows.Add(fila)

        Form1.mcBDA.AbrirBDA()
        Dim ds As DataSet = Form1.mcBDA.dtsetConsultaBD("SELECT * FROM APO_CUENCAS WHERE CODIGO_CUENCA Is Null;", "APO_CUENCAS")
        Dim cuenca As DataRow = ds.Tables("APO_CUENCAS").NewRow()
        cuenca("CODIGO_CUENCA") = codigo
        cuenca("SUPERFICIE_CUENCA") = dt.Rows(0)(Gis1.C_Area)
        cuenca("COD_GIS") = dt.Rows(0)(Gis1.C_Code)
        For Each columna In {"COL_PRECIP", "COL_EVAPO", "COL_TEMP", "RES_PARCIALES", "COD_DESAGUE_SUP", "COD_ACUIF_DESAGUE", "TIPO_MODELO_NIEVE"}
            cuenca(columna) = 0
        Next
        For Each columna In {"AJ_PRECIP", "AJ_ETP", "AJ_TEMP"}
            cuenca(columna) = 1
        Next
        cuenca("DESCRIPCION") = ""
        ds.Tables("APO_CUENCAS").Rows.Add(cuenca)
        Form1.mcBDA.dtsetUpdateBD("SELECT * FROM APO_CUENCAS;", "APO_CUENCAS", ds)
        Form1.mcBDA.CerrarBDA()
        Form1.GuardaCuencas()
    End Sub

    ''' <summary>
    ''' Links the point selected on the outlet layer (desague) or the aquifer layer to an outlet or
    ''' aquifer the user picks among those with no point yet: its COD_GIS becomes the point's code, in
    ''' the table PT_Desag or Acuiferos save and in the database. A point already linked is reported.
    ''' </summary>
    Public Sub VinculaPunto(ByVal desague As Boolean)
        Dim capa As DotSpatial.Controls.MapPointLayer
        Dim dt As DataTable
        Dim columnaCodigo, columnaNombre, tabla, titulo, etiqueta As String
        If desague Then
            capa = Gis1.Map1.Layers(numLayerDesag)
            dt = DT_desag
            columnaCodigo = C_code_desag
            columnaNombre = C_name_desag
            tabla = "APO_PUNTOS_DESAGUE"
            titulo = My.Resources.LinkPDSuper
            etiqueta = My.Resources.SeleccionarPtoDesague
        Else
            capa = Gis1.Map1.Layers(numLayerAcuif)
            dt = DT_acuif
            columnaCodigo = C_code_acuif
            columnaNombre = C_name_acuif
            tabla = "APO_ACUIFEROS"
            titulo = My.Resources.LinkPDSubr
            etiqueta = My.Resources.SeleccionarAcuifero
        End If
        If capa.Selection.Count <> 1 Then Exit Sub
        Dim punto As DataRow = CType(capa.Selection, DotSpatial.Data.IAttributeSource).GetAttributes(0, 1).Rows(0)
        Dim codigo As Object = punto(columnaCodigo)
        Dim libres As New List(Of DataRow)
        For Each fila As DataRow In dt.Rows
            If IsDBNull(fila("COD_GIS")) Then
                libres.Add(fila)
            ElseIf fila("COD_GIS") = codigo Then
                If desague Then
                    MsgBox(My.Resources.PtoDesagueYaAnyadido & fila(1), , My.Resources.atencion)
                Else
                    MsgBox(My.Resources.AcuiferoYaAnyadido1 & fila(1) & My.Resources.AcuiferoYaAnyadido2, , My.Resources.atencion)
                End If
                Exit Sub
            End If
        Next

        Dim elegir As New FormEscenario
        elegir.Text = titulo & ": " & punto(columnaNombre).ToString
        elegir.Label1.Text = etiqueta
        For Each fila In libres
            elegir.CB_Escenario.Items.Add(fila(1).ToString)
        Next
        elegir.ShowDialog()
        If elegir.NoEscenario Then Exit Sub
        Dim elegida As DataRow = libres(elegir.IndEscenario)
        elegida("COD_GIS") = codigo

        Form1.mcBDA.AbrirBDA()
        Dim ds As DataSet = Form1.mcBDA.dtsetConsultaBD("SELECT * FROM " & tabla & ";", tabla)
        For Each fila As DataRow In ds.Tables(tabla).Rows
            If fila(0).Equals(elegida(0)) Then fila("COD_GIS") = codigo
        Next
        Form1.mcBDA.dtsetUpdateBD("SELECT * FROM " & tabla & ";", tabla, ds)
        Form1.mcBDA.CerrarBDA()
    End Sub

    Private Sub Map1_MouseUp(sender As Object, e As MouseEventArgs)
        If TSP_Desag.Checked AndAlso numLayerDesag <> -1 Then VinculaPunto(True)
        If TSB_Acuif.Checked AndAlso numLayerAcuif <> -1 Then VinculaPunto(False)
    End Sub

    ''' <summary>
    ''' Gives Gis1 the chosen sub-basin and outlet layers and columns. With no sub-basin layer
    ''' chosen, Gis1 keeps looking at the first layer, as it does before any choice.
    ''' </summary>
    Private Sub PasaInfoGis()
        Gis1.LayerSubCuenc = Math.Max(numLayer, 0)
        Gis1.ColumName = C_name
        Gis1.ColumArea = C_area
        Gis1.ColumCode = C_code
        Gis1.LayerPDSuperficial = numLayerDesag
        Gis1.ColumNameDesag = C_name_desag
        Gis1.ColumCodeDesag = C_code_desag
    End Sub

    Private Sub TSB_Capa_Click(sender As Object, e As EventArgs) Handles TSB_Capa.Click
        Dim dialogo As New OpenFileDialog
        dialogo.Title = My.Resources.RutaCapa
        dialogo.Filter = "Shapefile (*.shp)|*.shp"
        dialogo.Multiselect = True
        If dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
        For Each ruta In dialogo.FileNames
            AnyadeCapa(ruta, True)
        Next
    End Sub

    ''' <summary>Removes the layer chosen in the legend; the chosen layers after it move up one place.</summary>
    Private Sub TSB_Quitar_Click(sender As Object, e As EventArgs) Handles TSB_Quitar.Click
        Dim i As Integer = Gis1.Legend1.SelectedIndex
        If i = -1 Then
            MsgBox(My.Resources.NoShapeBorrar, , My.Resources.atencion)
        ElseIf MsgBox(My.Resources.BorrarShapes, MsgBoxStyle.YesNo, My.Resources.atencion) = MsgBoxResult.Yes Then
            Gis1.Map1.Layers.RemoveAt(i)
            numLayer = CapaTrasQuitar(numLayer, i)
            numLayerAcuif = CapaTrasQuitar(numLayerAcuif, i)
            numLayerDesag = CapaTrasQuitar(numLayerDesag, i)
            PasaInfoGis()
        End If
    End Sub

    ''' <summary>The position of a chosen layer once layer i is removed: -1 for layer i itself.</summary>
    Private Function CapaTrasQuitar(ByVal capa As Integer, ByVal i As Integer) As Integer
        If capa = i Then Return -1
        If capa > i Then Return capa - 1
        Return capa
    End Function

    ''' <summary>Shows the attribute table of the layer chosen in the legend (or the first one).</summary>
    Private Sub TSB_Atributos_Click(sender As Object, e As EventArgs) Handles TSB_Atributos.Click
        If Gis1.Map1.Layers.Count = 0 Then
            MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
            Exit Sub
        End If
        Dim tabla As New Atributtes
        tabla.NumShape = Math.Max(Gis1.Legend1.SelectedIndex, 0)
        tabla.Text = Gis1.Map1.Layers(tabla.NumShape).Name
        tabla.DG_Atributtes.DataSource = Gis1.Map1.Layers(tabla.NumShape).DataSet.DataTable
        tabla.Show(Me)
    End Sub

    Private Sub TSB_Select_Click(sender As Object, e As EventArgs) Handles TSB_Select.Click
        If TSB_Select.Checked Then
            Gis1.Map1.FunctionMode = DotSpatial.Controls.FunctionMode.Select
        Else
            Gis1.Map1.FunctionMode = DotSpatial.Controls.FunctionMode.None
        End If
    End Sub

    ''' <summary>Info mode: a click on a sub-basin opens its InfoCuencas, or offers to add it.</summary>
    Private Sub TS_Prop_Click(sender As Object, e As EventArgs) Handles TS_Prop.Click
        If TS_Prop.Checked Then
            LlamarFormInfo()
            If NewInfoAgregar Then
                PasaInfoGis()
                TSP_Desag.Checked = False
                TSB_Acuif.Checked = False
                TSB_Select.Checked = True
                Gis1.Map1.FunctionMode = DotSpatial.Controls.FunctionMode.Select
            Else
                If Gis1.Map1.Layers.Count = 0 Then MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
                TS_Prop.Checked = False
            End If
        End If
        Gis1.Option_Prop = TS_Prop.Checked
    End Sub

    ''' <summary>Asks again for the sub-basin layer and its columns.</summary>
    Private Sub TS_Agregar_Click(sender As Object, e As EventArgs) Handles TS_Agregar.Click
        numLayer = -1
        LlamarFormInfo()
        If NewInfoAgregar Then PasaInfoGis() Else If Gis1.Map1.Layers.Count = 0 Then MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
    End Sub

    ''' <summary>
    ''' Outlet mode: asks again for the outlet layer and its columns; then a click on one of its
    ''' points links it to an outlet (VinculaPunto).
    ''' </summary>
    Private Sub TSP_Desag_Click(sender As Object, e As EventArgs) Handles TSP_Desag.Click
        If Not TSP_Desag.Checked Then Exit Sub
        numLayerDesag = -1
        LlamarFormInfoDesag()
        If NewInfoAgregarDesag Then PasaInfoGis() Else If Gis1.Map1.Layers.Count = 0 Then MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
        TSP_Desag.Checked = NewInfoAgregarDesag
        If NewInfoAgregarDesag Then ModoVincular(TSB_Acuif)
    End Sub

    ''' <summary>Aquifer mode: the same for the aquifer layer.</summary>
    Private Sub TSB_Acuif_Click(sender As Object, e As EventArgs) Handles TSB_Acuif.Click
        If Not TSB_Acuif.Checked Then Exit Sub
        numLayerAcuif = -1
        LlamarFormInfoAcuif()
        If Not NewInfoAgregarAcuif AndAlso Gis1.Map1.Layers.Count = 0 Then MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
        TSB_Acuif.Checked = NewInfoAgregarAcuif
        If NewInfoAgregarAcuif Then ModoVincular(TSP_Desag)
    End Sub

    ''' <summary>A linking mode starts: the other one and the info mode stop, and clicks select.</summary>
    Private Sub ModoVincular(ByVal otro As ToolStripButton)
        otro.Checked = False
        TS_Prop.Checked = False
        Gis1.Option_Prop = False
        TSB_Select.Checked = True
        Gis1.Map1.FunctionMode = DotSpatial.Controls.FunctionMode.Select
    End Sub

    ''' <summary>
    ''' Opens AsigPDS in select mode; the other tools wait until it closes (AsigPDS_FormClosing
    ''' gives them back).
    ''' </summary>
    Private Sub TSB_AsignarPDSup_Click(sender As Object, e As EventArgs) Handles TSB_AsignarPDSup.Click
        If Not TSB_AsignarPDSup.Checked Then
            AsigPDS.Close()
            Exit Sub
        End If
        If Gis1.Map1.Layers.Count = 0 Then
            MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
            TSB_AsignarPDSup.Checked = False
            Exit Sub
        End If
        TS_Prop.Checked = False
        TSP_Desag.Checked = False
        TSB_Acuif.Checked = False
        Gis1.Option_Prop = False
        TS_Agregar.Enabled = False
        TSB_Acuif.Enabled = False
        TSP_Desag.Enabled = False
        TS_Prop.Enabled = False
        TSB_Select.Checked = True
        Gis1.Map1.FunctionMode = DotSpatial.Controls.FunctionMode.Select
        AsigPDS.Show(Me)
    End Sub

End Class
