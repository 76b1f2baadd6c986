''' <summary>
''' The map jobs on a small shapefile of two sub-basin polygons (NOMBRE text, AREA, CODIGO Int32),
''' through FormGIS, the GIS control and InfoAgregarSubCuenc as the program joins them.
''' </summary>
Public Class GisTests

    ''' <summary>
    ''' Writes two 10 by 10 squares side by side from x = 0 and x = 10: "Cuenca A" with AREA 12.5
    ''' and CODIGO 7, and "Cuenca B" with 13.5 and 8.
    ''' </summary>
    Private Shared Function EscribeCuencas(ByVal carpeta As String) As String
        Dim fabrica As New NetTopologySuite.Geometries.GeometryFactory()
        Dim elementos As New List(Of NetTopologySuite.Features.IFeature)
        For i = 0 To 1
            Dim atributos As New NetTopologySuite.Features.AttributesTable()
            atributos.Add("NOMBRE", "Cuenca " & Chr(65 + i))
            atributos.Add("AREA", 12.5 + i)
            atributos.Add("CODIGO", 7 + i)
            Dim x As Double = i * 10
            elementos.Add(New NetTopologySuite.Features.Feature(fabrica.CreatePolygon({New NetTopologySuite.Geometries.Coordinate(x, 0), New NetTopologySuite.Geometries.Coordinate(x + 10, 0), New NetTopologySuite.Geometries.Coordinate(x + 10, 10), New NetTopologySuite.Geometries.Coordinate(x, 10), New NetTopologySuite.Geometries.Coordinate(x, 0)}), atributos))
        Next
        Dim ruta As String = Path.Combine(carpeta, "cuencas.shp")
        NetTopologySuite.IO.Esri.Shapefile.WriteAllFeatures(elementos, ruta)
        Return ruta
    End Function

    ''' <summary>A point layer: NOMBRE and CODIGO, one point per code (Nothing leaves it empty).</summary>
    Private Shared Function EscribePuntos(ByVal carpeta As String, ByVal ParamArray codigos() As Object) As String
        Dim puntos As New List(Of NetTopologySuite.Features.IFeature)
        For i = 0 To codigos.Length - 1
            Dim atributos As New NetTopologySuite.Features.AttributesTable()
            atributos.Add("NOMBRE", "Punto " & i)
            ' A Nothing code writes the point with an empty CODIGO attribute.
            atributos.Add("CODIGO", codigos(i))
            puntos.Add(New NetTopologySuite.Features.Feature(New NetTopologySuite.Geometries.Point(i * 10, 5), atributos))
        Next
        Dim ruta As String = Path.Combine(carpeta, "puntos.shp")
        NetTopologySuite.IO.Esri.Shapefile.WriteAllFeatures(puntos, ruta)
        Return ruta
    End Function

    Private Shared Function CarpetaNueva() As String
        ' A new GUID folder per call, so tests never share shapefiles; each test deletes its
        ' folder at the end.
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "gis_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(carpeta)
        Return carpeta
    End Function

    <Fact>
    Sub LasCapasGuardadasVuelvenConSusAtributosYColumnas()
        Dim carpeta As String = CarpetaNueva()
        Dim shp As String = EscribeCuencas(carpeta)
        Dim principal As Form1 = EvalHid.My.MyProject.Forms.Form1
        ' guardaCapas writes its XML into rutadirectorio and names it after the database file,
        ' which gives Shapes_Proy.xml.
        principal.rutadirectorio = carpeta
        principal.rutaBD = Path.Combine(carpeta, "Proy.mdb")
        Using mapa As New FormGIS
            mapa.Gis1.Map1.AddLayer(shp)
            mapa.numLayer = 0
            mapa.C_name = "NOMBRE"
            mapa.C_area = "AREA"
            mapa.C_code = "CODIGO"
            ' The form is never shown; the layer list and the three column names are saved on
            ' their own.
            mapa.guardaCapas()
        End Using
        Assert.True(File.Exists(Path.Combine(carpeta, "Shapes_Proy.xml")))

        Using mapa As New FormGIS
            ' Showing a new FormGIS reloads the saved layer with its attributes; row 1 is Cuenca B
            ' with AREA 13.5.
            mapa.Show()
            Dim capa As DotSpatial.Controls.MapPolygonLayer = mapa.Gis1.Map1.Layers(0)
            Assert.Equal("Cuenca B", CStr(capa.DataSet.DataTable.Rows(1)("NOMBRE")))
            Assert.Equal(13.5, CDbl(capa.DataSet.DataTable.Rows(1)("AREA")))
            mapa.LlamarFormInfo()
            Assert.True(mapa.NewInfoAgregar)
            ' LlamarFormInfo uses the saved column names, so the code column comes back as CODIGO.
            Assert.Equal("CODIGO", mapa.C_code)
        End Using
        Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Sub SeleccionarSubcuencaEligeElPoligonoDeEseCodigo()
        Dim carpeta As String = CarpetaNueva()
        Using mapa As New FormGIS
            mapa.Gis1.Map1.AddLayer(EscribeCuencas(carpeta))
            mapa.Gis1.LayerSubCuenc = 0
            mapa.Gis1.ColumCode = "CODIGO"
            ' Code 8 belongs only to the second polygon, so exactly one feature is selected.
            mapa.Gis1.SeleccionarSubcuenca(8)
            Dim capa As DotSpatial.Controls.MapPolygonLayer = mapa.Gis1.Map1.Layers(0)
            Assert.Equal(1, capa.Selection.Count)
            Dim filas As DataTable = CType(capa.Selection, DotSpatial.Data.IAttributeSource).GetAttributes(0, capa.Selection.Count)
            Assert.Equal("Cuenca B", CStr(filas.Rows(0)("NOMBRE")))

            ' No polygon has code -1, so the previous selection is cleared and nothing is
            ' selected.
            mapa.Gis1.SeleccionarSubcuenca(-1)
            Assert.Equal(0, capa.Selection.Count)
        End Using
        Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Sub ElPrimerPoligonoDeUnProyectoVacioEsLaSubcuenca1ConSuCodigoYArea()
        Dim carpeta As String = CarpetaNueva()
        Dim shp As String = EscribeCuencas(carpeta)
        Dim principal As Form1 = EvalHid.My.MyProject.Forms.Form1
        Dim mapa As FormGIS = EvalHid.My.MyProject.Forms.FormGIS
        File.Copy(Path.Combine(Application.StartupPath, "EvalHid.mdb"), Path.Combine(carpeta, "Proy.mdb"))
        ' The Dialogos object is given the answers OK and Yes for the messages this project setup
        ' raises.
        Using d As New Dialogos(DialogResult.OK, DialogResult.Yes)
            principal.Show()
            principal.rutaBD = Path.Combine(carpeta, "Proy.mdb")
            principal.AbrirProyecto()
            ' The button shows FormGIS's default instance, the same object held in mapa, which is
            ' disposed after the test.
            principal.BT_GIS.PerformClick()
            Dim capa As DotSpatial.Controls.MapPolygonLayer = mapa.Gis1.Map1.AddLayer(shp)
            mapa.Gis1.ColumName = "NOMBRE"
            mapa.Gis1.ColumArea = "AREA"
            mapa.Gis1.ColumCode = "CODIGO"
            capa.SelectByAttribute("CODIGO = 8")
            ' Passes only Cuenca B's attribute row. In an empty project it becomes sub-basin 1,
            ' with COD_GIS 8 and area 13.5, and it is also added to Dt_NomCuencas.
            mapa.NewCuencas(CType(capa.Selection, DotSpatial.Data.IAttributeSource).GetAttributes(0, 1))

            principal.mcBDA.AbrirBDA()
            Dim cuenca As DataTable = principal.mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem, APO_CUENCAS.SUPERFICIE_CUENCA, APO_CUENCAS.CODIGO_CUENCA FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE APO_CUENCAS.COD_GIS = 8;", False)
            principal.mcBDA.CerrarBDA()
            Assert.Equal(1, cuenca.Rows.Count)
            Assert.Equal("Cuenca B", CStr(cuenca.Rows(0)("NomElem")))
            Assert.Equal(13.5, CDbl(cuenca.Rows(0)("SUPERFICIE_CUENCA")))
            Assert.Equal(1, CInt(cuenca.Rows(0)("CODIGO_CUENCA")))
            Assert.Equal("Cuenca B", CStr(principal.Dt_NomCuencas.Rows(principal.Dt_NomCuencas.Rows.Count - 1)("NomElem")))
            principal.Close()
        End Using
        mapa.Dispose()
        Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Sub ElCodigoDeTextoCreaIdEvalHidYSeGuardaEnElDbf()
        Dim carpeta As String = CarpetaNueva()
        Dim shp As String = EscribeCuencas(carpeta)
        Using mapa As New FormGIS, info As New InfoAgregarSubCuenc, d As New Dialogos(DialogResult.Yes)
            mapa.Gis1.Map1.AddLayer(shp)
            info.DameGIS = mapa.Gis1.Map1
            info.Show()
            info.CB_Layers.SelectedIndex = 0
            ' The accept button must fit inside the form's client area.
            Assert.True(info.Button1.Bottom <= info.ClientSize.Height)
            ' NOMBRE holds text, not codes. The one question it raises is answered Yes, which
            ' creates ID_EvalHid and selects it instead.
            info.CB_Codigo.SelectedItem = "NOMBRE"
            Assert.Equal(1, d.Mostrados)
            Assert.Equal("ID_EvalHid", CStr(info.CB_Codigo.SelectedItem))
        End Using
        Dim leida As DotSpatial.Data.FeatureSet = DotSpatial.Data.FeatureSet.Open(shp)
        ' The new column is saved in the dbf with one code per polygon, 1 and 2, and the existing
        ' attributes are kept.
        Assert.Equal({1, 2}, leida.DataTable.Rows.Cast(Of DataRow).Select(Function(f) CInt(f("ID_EvalHid"))))
        Assert.Equal("Cuenca B", CStr(leida.DataTable.Rows(1)("NOMBRE")))
        Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Sub VinculaPuntoEscribeElCodigoDelPuntoEnElDesagueElegido()
        Dim carpeta As String = CarpetaNueva()
        Dim puntos As New List(Of NetTopologySuite.Features.IFeature)
        For i = 0 To 1
            Dim atributos As New NetTopologySuite.Features.AttributesTable()
            atributos.Add("NOMBRE", "Punto " & i)
            atributos.Add("CODIGO", 30 + i)
            puntos.Add(New NetTopologySuite.Features.Feature(New NetTopologySuite.Geometries.Point(i * 10, 5), atributos))
        Next
        Dim shp As String = Path.Combine(carpeta, "puntos.shp")
        NetTopologySuite.IO.Esri.Shapefile.WriteAllFeatures(puntos, shp)
        Dim ruta As String = Proyecto.Crear()
        Dim bd As New GestorDeDatos.EditorBDA(ruta, 0)
        bd.AbrirBDA()
        ' Desague A is already linked to point 31; Desague B has no point yet.
        bd.InserSQL("INSERT INTO APO_PUNTOS_DESAGUE VALUES (1, 'Desague A', 31, Null), (2, 'Desague B', Null, Null)")
        bd.CerrarBDA()

        Dim principal As Form1 = EvalHid.My.MyProject.Forms.Form1
        Dim mapa As FormGIS = EvalHid.My.MyProject.Forms.FormGIS
        ' Answers with Aceptar any FormEscenario left modal while the project opens, so
        ' AbrirProyecto cannot block the test.
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   For Each fe As FormEscenario In Application.OpenForms.OfType(Of FormEscenario).Where(Function(x) x.Modal).ToList()
                                       fe.BT_Aceptar.PerformClick()
                                   Next
                               End Sub
        reloj.Start()
        Using d As New Dialogos()
            principal.Show()
            principal.rutaBD = ruta
            principal.AbrirProyecto()
            mapa.Dame_DT_desag = principal.Dt_DesAgues
            Dim capa As DotSpatial.Controls.MapPointLayer = mapa.Gis1.Map1.AddLayer(shp)
            mapa.numLayerDesag = 0
            mapa.C_name_desag = "NOMBRE"
            mapa.C_code_desag = "CODIGO"
            capa.SelectByAttribute("CODIGO = 31")
            ' Point 31 already belongs to Desague A, so the only message names that point and
            ' nothing changes.
            mapa.VinculaPunto(True)
            Assert.Equal({EvalHid.My.Resources.PtoDesagueYaAnyadido & "Desague A"}, d.Textos)
            capa.SelectByAttribute("CODIGO = 30")
            ' Point 30 goes to the drainage point without a code, B, in both the database and
            ' Dt_DesAgues.
            mapa.VinculaPunto(True)

            principal.mcBDA.AbrirBDA()
            Dim desagues As DataTable = principal.mcBDA.dtConsultaBD("SELECT Cod_puntos_desague, COD_GIS FROM APO_PUNTOS_DESAGUE ORDER BY Cod_puntos_desague;", False)
            principal.mcBDA.CerrarBDA()
            Assert.Equal({31, 30}, desagues.Rows.Cast(Of DataRow).Select(Function(f) CInt(f("COD_GIS"))))
            Assert.Equal(30, CInt(principal.Dt_DesAgues.Rows(1)("COD_GIS")))
            principal.Close()
        End Using
        reloj.Dispose()
        mapa.Dispose()
        Directory.Delete(carpeta, True)
        Directory.Delete(Path.GetDirectoryName(ruta), True)
    End Sub

    <Fact>
    Sub SoltarElRatonEnElMapaSinCapaDeSubcuencasAvisaONoHaceNada()
        Dim carpeta As String = CarpetaNueva()
        Dim principal As Form1 = EvalHid.My.MyProject.Forms.Form1
        File.Copy(Path.Combine(Application.StartupPath, "EvalHid.mdb"), Path.Combine(carpeta, "Proy.mdb"))
        ' OnMouseUp is protected, so reflection calls it to simulate a left-button release on the
        ' map.
        Dim soltar As MethodInfo = GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using mapa As New FormGIS, d As New Dialogos()
            principal.Show()
            principal.rutaBD = Path.Combine(carpeta, "Proy.mdb")
            principal.AbrirProyecto()
            ' Info mode with a point layer where the sub-basin layer goes.
            mapa.Gis1.Map1.AddLayer(EscribePuntos(carpeta, 30))
            mapa.Gis1.Option_Prop = True
            ' Layer 0 holds points, not polygons, so info mode must warn with CapaNoPoligono.
            soltar.Invoke(mapa.Gis1.Map1, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Assert.Equal({EvalHid.My.Resources.CapaNoPoligono}, d.Textos)
            ' Drainage-point assignment open and the last layer removed.
            mapa.Gis1.Option_Prop = False
            mapa.Gis1.Map1.Layers.RemoveAt(0)
            EvalHid.My.MyProject.Forms.AsigPDS.Show()
            soltar.Invoke(mapa.Gis1.Map1, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            ' The count stays at one: with no layers left, the release while AsigPDS is open shows
            ' no new message.
            Assert.Equal(1, d.Mostrados)
            EvalHid.My.MyProject.Forms.AsigPDS.Close()
            principal.Close()
        End Using
        Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Sub UnCodigoDeAcuiferoVacioNoImpideElegirLaColumna()
        Dim carpeta As String = CarpetaNueva()
        Using mapa As New FormGIS, info As New InfoAgregarAcuif, d As New Dialogos()
            ' The second point's code is left empty.
            mapa.Gis1.Map1.AddLayer(EscribePuntos(carpeta, 30, Nothing))
            info.DameGIS = mapa.Gis1.Map1
            info.Show()
            info.CB_Layers.SelectedIndex = 0
            info.CB_Code.SelectedItem = "CODIGO"
            ' An empty code among the values raises no message, and CODIGO stays selected.
            Assert.Equal(0, d.Mostrados)
            Assert.Equal("CODIGO", CStr(info.CB_Code.SelectedItem))
        End Using
        Directory.Delete(carpeta, True)
    End Sub

End Class
