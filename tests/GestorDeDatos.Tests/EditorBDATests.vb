''' <summary>
''' EditorBDA on a copy of the shipped EvalHid.mdb (an SQLite file, through the Access
''' replacement), with the statements the programs send.
''' </summary>
Public Class EditorBDATests

    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly bda As EditorBDA

    Public Sub New()
        Directory.CreateDirectory(carpeta)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EvalHid.mdb"), Path.Combine(carpeta, "EvalHid.mdb"))
        bda = New EditorBDA(Path.Combine(carpeta, "EvalHid.mdb"), 1)
        Assert.True(bda.AbrirBDA())
        ' Basins 1 and 2 (A, B) drain to outflow point 1 and aquifer 1; basin 3, with no TAuxEscElem
        ' row, drains to aquifer 2. Both aquifers stand for element 30 of the basin model.
        For Each sql As String In {"INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem, NomElem, NumUser) VALUES (1, 1, 200, 'A', 1), (1, 2, 200, 'B', 2)",
                                   "INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA, COL_PRECIP, COL_EVAPO, COL_TEMP, RES_PARCIALES, AJ_PRECIP, AJ_ETP, AJ_TEMP, COD_DESAGUE_SUP, COD_ACUIF_DESAGUE, TIPO_MODELO_NIEVE, DESCRIPCION) VALUES (1, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,1 ,1,0, ''), (2, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,1 ,1,0, ''), (3, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,0 ,2,0, '')",
                                   "INSERT INTO APO_PUNTOS_DESAGUE VALUES (1, 'P', Null, 20)",
                                   "INSERT INTO APO_ACUIFEROS VALUES (1, 'Q', Null, 30), (2, 'R', Null, 30)",
                                   "INSERT INTO APO_PARAMETROS(CODIGO_CUENCA, CODIGO_PARAMETRO, VALOR_PARAMETRO, TIPO_MODELO) VALUES (1, 101 ,150 ,0), (1, 101 ,0 ,1), (2, 101 ,150 ,0)"}
            Assert.True(bda.InserSQL2(sql))
        Next
        bda.CerrarBDA()
    End Sub

    Private Function Columna(ByVal sql As String) As String
        Return String.Join(",", bda.dtConsultaBD(sql).Rows.Cast(Of DataRow).Select(Function(fila) fila(0).ToString()))
    End Function

    <Fact>
    Public Sub ConsultaInsertaYActualiza()
        bda.AbrirBDA()
        Assert.True(bda.InserSQL("INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA, COL_PRECIP, COL_EVAPO, COL_TEMP, RES_PARCIALES, AJ_PRECIP, AJ_ETP, AJ_TEMP, COD_DESAGUE_SUP, COD_ACUIF_DESAGUE, TIPO_MODELO_NIEVE, DESCRIPCION) VALUES (7, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,0 ,0,0, '')"))
        Assert.True(bda.InserSQL2("UPDATE APO_CUENCAS SET APO_CUENCAS.DESCRIPCION ='río d''Ebro' WHERE APO_CUENCAS.CODIGO_CUENCA=7;"))
        Assert.Equal("río d'Ebro", bda.sConsultaBD("SELECT APO_CUENCAS.DESCRIPCION FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.CODIGO_CUENCA)=7));"))
        ' The project files of the data layout, by position.
        Dim archivos As DataTable = bda.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;")
        Assert.Equal(12, archivos.Rows.Count)
        Assert.Equal("RUTA_BD_AQUATOOL", archivos.Rows(10)("ETIQUETA"))
        Assert.Equal("Res_Aportaciones.txt", archivos.Rows(6)("RUTA"))
        bda.CerrarBDA()
        Dim tablas As DataTable = bda.DameTablasBD()
        Assert.Equal("TABLE", tablas.Select("TABLE_NAME = 'ResulMensualHistor'")(0)("TABLE_TYPE"))
    End Sub

    <Theory>
    <InlineData("DELETE APO_PARAMETROS.* FROM APO_PARAMETROS WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=1) AND ((APO_PARAMETROS.TIPO_MODELO)=0));",
                "SELECT CODIGO_CUENCA FROM APO_PARAMETROS", "1,2")>
    <InlineData("DELETE APO_CUENCAS.*, TAuxEscElem.CodElemento FROM APO_CUENCAS LEFT JOIN  TAuxEscElem ON APO_CUENCAS.[CODIGO_CUENCA] = TAuxEscElem.[CodElemento] WHERE (((TAuxEscElem.CodElemento) Is Null));",
                "SELECT CODIGO_CUENCA FROM APO_CUENCAS", "1,2")>
    <InlineData("UPDATE APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento SET APO_CUENCAS.COD_DESAGUE_SUP = 5 WHERE (((TAuxEscElem.NomElem)='B'));",
                "SELECT COD_DESAGUE_SUP FROM APO_CUENCAS", "1,5,0")>
    <InlineData("UPDATE APO_ARCHIVOS_SIMULACION SET APO_ARCHIVOS_SIMULACION.RUTA = ""C:\a """"b"""" c'd.mdb"" WHERE (((APO_ARCHIVOS_SIMULACION.CodArchivo)=10) AND ((APO_ARCHIVOS_SIMULACION.CodModelo)=9));",
                "SELECT RUTA FROM APO_ARCHIVOS_SIMULACION WHERE CodArchivo=10", "C:\a ""b"" c'd.mdb")>
    <InlineData("", "SELECT APO_UNIDADES_PARAMETROS.* FROM(APO_UNIDADES_PARAMETROS) WHERE(((APO_UNIDADES_PARAMETROS.ETIQUETA_MODELO) = ""GR2M"")) ORDER BY APO_UNIDADES_PARAMETROS.CODIGO_PARAMETRO;", "GR2M,GR2M")>
    <InlineData("", "SELECT DISTINCTROW APO_ACUIFEROS.COD_AQUATOOL FROM APO_ACUIFEROS INNER JOIN APO_CUENCAS ON APO_ACUIFEROS.cod_acuifero = APO_CUENCAS.COD_ACUIF_DESAGUE WHERE (((APO_ACUIFEROS.COD_AQUATOOL) Is Not Null));", "30,30")>
    <InlineData("", "SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM (APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento) INNER JOIN APO_PUNTOS_DESAGUE ON APO_CUENCAS.COD_DESAGUE_SUP = APO_PUNTOS_DESAGUE.Cod_puntos_desague WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA) Is Null) AND ((APO_PUNTOS_DESAGUE.Nombre_puntos_desague)='P')) ORDER BY TAuxEscElem.CodElemento;", "1,2")>
    Public Sub FormasJet(ByVal sentencia As String, ByVal consulta As String, ByVal esperado As String)
        ' Statements go through an adapter Fill, as several EvalHid windows send them.
        If sentencia <> "" Then bda.dtConsultaBD(sentencia)
        Assert.Equal(esperado, Columna(consulta))
    End Sub

    <Fact>
    Public Sub ActualizaTablaNumeraLasFilasSinCodigo()
        Dim cuencas As DataTable = bda.dtConsultaBD("SELECT TAuxEscElem.*, APO_CUENCAS.DESCRIPCION FROM TAuxEscElem INNER JOIN APO_CUENCAS ON TAuxEscElem.CodElemento = APO_CUENCAS.CODIGO_CUENCA WHERE (((TAuxEscElem.CodTipoElem)=200)) ORDER BY TAuxEscElem.CodElemento;")
        cuencas.Rows.Add(1, DBNull.Value, 200, "C'3", DBNull.Value, DBNull.Value, 3)
        Dim campos As String() = {"CodEscenario", "CodElemento", "CodTipoElem", "NomElem", "NumUser"}

        Assert.True(bda.ActualizaTabla(cuencas, "Delete TAuxEscElem.* FROM TAuxEscElem WHERE (((TAuxEscElem.CodTipoElem)=200));", "CodElemento",
                                       "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, NumUser) VALUES (", campos))
        Assert.Equal("A,B,C'3", Columna("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento"))
        Assert.Equal("1,2,3", Columna("SELECT CodElemento FROM TAuxEscElem ORDER BY CodElemento"))

        ' A listed text field left empty refuses the whole table and leaves the database as it was.
        cuencas.Rows(0)("NomElem") = ""
        Assert.False(bda.ActualizaTabla(cuencas, "Delete TAuxEscElem.* FROM TAuxEscElem;", "CodElemento",
                                        "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, NumUser) VALUES (", campos))
        Assert.Equal("A,B,C'3", Columna("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento"))
    End Sub

    <Fact>
    Public Sub DtsetUpdateBDEscribeFilasCambiadasYNuevas()
        ' As EvalHid stores a chosen series file: the row of CodArchivo 3 changes.
        Dim datos As DataSet = bda.dtsetConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION WHERE APO_ARCHIVOS_SIMULACION.CodModelo = 9 ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", "APO_ARCHIVOS_SIMULACION")
        datos.Tables("APO_ARCHIVOS_SIMULACION").Rows(3)("RUTA") = "Precipitacion.txt"
        datos.Tables("APO_ARCHIVOS_SIMULACION").Rows.Add(9, 12, "OTRO", "otro.txt", "")

        bda.AbrirBDA()
        Assert.True(bda.dtsetUpdateBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION;", "APO_ARCHIVOS_SIMULACION", datos))
        bda.CerrarBDA()

        Assert.Equal("Precipitacion.txt,otro.txt", Columna("SELECT RUTA FROM APO_ARCHIVOS_SIMULACION WHERE CodArchivo IN (3, 12) ORDER BY CodArchivo"))
    End Sub

    <Fact>
    Public Sub ImportaTextoConSuSchemaIni()
        ' The results export: header names, "." decimals, ";" separator.
        File.WriteAllLines(Path.Combine(carpeta, "schema.ini"), {"[exportar.csv]", "DecimalSymbol = .", "ColNameHeader = True", "Format=Delimited(;)"})
        File.WriteAllLines(Path.Combine(carpeta, "exportar.csv"), {"CodElemento;CodEscenario;Annio;Mes;Valor;TipoDato;CodDato", "20;1;1980;10;2.5;202;0", "21;1;1980;11;;202;0"})
        bda.AbrirBDA()
        Assert.True(bda.InserSQL("SELECT * INTO [ResulMensualHistor2] FROM [Text;Database=" & carpeta & ";Hdr=Yes].[exportar.csv]"))
        Assert.True(bda.InserSQL("INSERT INTO ResulMensualHistor SELECT * FROM ResulMensualHistor2;"))
        Assert.True(bda.InserSQL("DROP TABLE ResulMensualHistor2;"))
        bda.CerrarBDA()
        Assert.Equal("2.5,", Columna("SELECT Valor FROM ResulMensualHistor ORDER BY CodElemento"))

        ' The GD chart: typed columns from schema.ini, a date, and a separator closing every line.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "gdgescal0.mdb"), Path.Combine(carpeta, "gdgescal.mdb"))
        File.WriteAllLines(Path.Combine(carpeta, "schema.ini"), {"[calidad_GD.csv]", "DecimalSymbol = .", "ColNameHeader = True", "Format=Delimited(;)",
                                                                 "Col1=""Contaminante"" Text", "Col2=""Fecha"" DateTime", "Col3=""Elemento"" Text", "Col4=""Valor"" Double", "Col5=""Tipo"" Text"})
        File.WriteAllLines(Path.Combine(carpeta, "calidad_GD.csv"), {"Contaminante;Fecha;Elemento;Valor;Tipo", "DBO5;" & New Date(2001, 2, 3).ToString() & ";12;0.5;Sim;"})
        Dim gd As New EditorBDA(Path.Combine(carpeta, "gdgescal.mdb"), 1)
        gd.AbrirBDA()
        Assert.True(gd.InserSQL("SELECT * INTO [Calidad2] FROM [Text;Database=" & carpeta & "].[calidad_GD.csv]"))
        Assert.True(gd.InserSQL("INSERT INTO Calidad SELECT * FROM Calidad2;"))
        gd.CerrarBDA()
        Dim calidad As DataRow = gd.dtsetConsultaBD("SELECT Calidad.* FROM Calidad", "Calidad").Tables("Calidad").Rows(0)
        Assert.Equal({"DBO5", New Date(2001, 2, 3), "12", 0.5, "Sim"}, calidad.ItemArray)
    End Sub

End Class
