''' <summary>
''' EditorBDA on a copy of the shipped EvalHid.mdb (an SQLite file, through the Access
''' replacement), with the statements the programs send.
''' </summary>
Public Class EditorBDATests

    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The constructor closes the editor after seeding. Tests call AbrirBDA around InserSQL,
    ''' sConsultaBD and dtsetUpdateBD, while dtConsultaBD, DameTablasBD and ActualizaTabla are
    ''' called on the closed editor.
    ''' </summary>
    Private ReadOnly bda As EditorBDA

    Public Sub New()
        Directory.CreateDirectory(carpeta)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EvalHid.mdb"), Path.Combine(carpeta, "EvalHid.mdb"))
        bda = New EditorBDA(Path.Combine(carpeta, "EvalHid.mdb"), 1)
        ' AbrirBDA returns whether the copy opened, and the seeding needs it open.
        Assert.True(bda.AbrirBDA())
        ' Basins 1 and 2 (A, B); basin 3 has no TAuxEscElem row.
        For Each sql As String In {"INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem, NomElem, NumUser) VALUES (1, 1, 200, 'A', 1), (1, 2, 200, 'B', 2)",
                                   "INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA, COL_PRECIP, COL_EVAPO, COL_TEMP, RES_PARCIALES, AJ_PRECIP, AJ_ETP, AJ_TEMP, COD_DESAGUE_SUP, COD_ACUIF_DESAGUE, TIPO_MODELO_NIEVE, DESCRIPCION) VALUES (1, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,1 ,1,0, ''), (2, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,1 ,1,0, ''), (3, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,0 ,2,0, '')"}
            ' InserSQL2 takes a multi-row VALUES list in one statement and returns True on
            ' success.
            Assert.True(bda.InserSQL2(sql))
        Next
        bda.CerrarBDA()
    End Sub

    Private Function Columna(ByVal sql As String) As String
        ' Joins the first column of every row with commas, so a whole column compares as one
        ' string such as "A,B".
        Return String.Join(",", bda.dtConsultaBD(sql).Rows.Cast(Of DataRow).Select(Function(fila) fila(0).ToString()))
    End Function

    <Fact>
    Public Sub ConsultaInsertaYActualiza()
        bda.AbrirBDA()
        Assert.True(bda.InserSQL("INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA, COL_PRECIP, COL_EVAPO, COL_TEMP, RES_PARCIALES, AJ_PRECIP, AJ_ETP, AJ_TEMP, COD_DESAGUE_SUP, COD_ACUIF_DESAGUE, TIPO_MODELO_NIEVE, DESCRIPCION) VALUES (7, 0 ,0 ,0 ,0 ,0 ,1 ,1 ,1 ,0 ,0,0, '')"))
        ' The doubled quote in the SQL literal stores a single apostrophe, and the accented letter
        ' is kept.
        Assert.True(bda.InserSQL2("UPDATE APO_CUENCAS SET APO_CUENCAS.DESCRIPCION ='río d''Ebro' WHERE APO_CUENCAS.CODIGO_CUENCA=7;"))
        ' Access-style parentheses around FROM and WHERE are accepted as the programs send them.
        Assert.Equal("río d'Ebro", bda.sConsultaBD("SELECT APO_CUENCAS.DESCRIPCION FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.CODIGO_CUENCA)=7));"))
        ' The project files of the data layout, by position.
        Dim archivos As DataTable = bda.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;")
        ' Rows are taken in CodArchivo order and counted from 0: twelve rows for CodModelo 9, with
        ' row 10 labelled RUTA_BD_AQUATOOL and row 6 pointing at Res_Aportaciones.txt.
        Assert.Equal(12, archivos.Rows.Count)
        Assert.Equal("RUTA_BD_AQUATOOL", archivos.Rows(10)("ETIQUETA"))
        Assert.Equal("Res_Aportaciones.txt", archivos.Rows(6)("RUTA"))
        bda.CerrarBDA()
        ' DameTablasBD is called after CerrarBDA and still lists the tables, marking a plain table
        ' with TABLE_TYPE TABLE.
        Dim tablas As DataTable = bda.DameTablasBD()
        Assert.Equal("TABLE", tablas.Select("TABLE_NAME = 'ResulMensualHistor'")(0)("TABLE_TYPE"))
    End Sub

    <Fact>
    Public Sub ActualizaTablaNumeraLasFilasSinCodigo()
        Dim cuencas As DataTable = bda.dtConsultaBD("SELECT TAuxEscElem.*, APO_CUENCAS.DESCRIPCION FROM TAuxEscElem INNER JOIN APO_CUENCAS ON TAuxEscElem.CodElemento = APO_CUENCAS.CODIGO_CUENCA WHERE (((TAuxEscElem.CodTipoElem)=200)) ORDER BY TAuxEscElem.CodElemento;")
        ' CodElemento is left DBNull so that ActualizaTabla must number it. The apostrophe in the
        ' name tests quoting in the generated INSERT.
        cuencas.Rows.Add(1, DBNull.Value, 200, "C'3", DBNull.Value, DBNull.Value, 3)
        Dim campos As String() = {"CodEscenario", "CodElemento", "CodTipoElem", "NomElem", "NumUser"}

        ' Runs the delete, then inserts every row with the listed fields. The row without a code
        ' gets 3, the next after the existing 1 and 2.
        Assert.True(bda.ActualizaTabla(cuencas, "Delete TAuxEscElem.* FROM TAuxEscElem WHERE (((TAuxEscElem.CodTipoElem)=200));", "CodElemento",
                                       "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, NumUser) VALUES (", campos))
        Assert.Equal("A,B,C'3", Columna("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento"))
        Assert.Equal("1,2,3", Columna("SELECT CodElemento FROM TAuxEscElem ORDER BY CodElemento"))

        ' A listed text field left empty refuses the whole table and leaves the database as it was.
        cuencas.Rows(0)("NomElem") = ""
        ' The delete given here would clear the whole table, yet A, B and C'3 all remain after the
        ' refusal.
        Assert.False(bda.ActualizaTabla(cuencas, "Delete TAuxEscElem.* FROM TAuxEscElem;", "CodElemento",
                                        "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, NumUser) VALUES (", campos))
        Assert.Equal("A,B,C'3", Columna("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento"))
    End Sub

    <Fact>
    Public Sub ActualizaTablaDevuelveFalseSiFallaElBorradoOLaEscritura()
        Dim cuencas As DataTable = bda.dtConsultaBD("SELECT * FROM TAuxEscElem ORDER BY CodElemento")
        Dim campos As String() = {"CodEscenario", "CodElemento", "CodTipoElem", "NomElem", "NumUser"}
        Using dialogos As New Dialogos()
            ' A failed delete writes nothing, so no row is doubled.
            Assert.False(bda.ActualizaTabla(cuencas, "Delete Otra.* FROM Otra;", "CodElemento",
                                            "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, NumUser) VALUES (", campos))
            Assert.Equal("A,B", Columna("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento"))
            ' Rows that can't be written after the delete.
            Assert.False(bda.ActualizaTabla(cuencas, "Delete TAuxEscElem.* FROM TAuxEscElem;", "CodElemento",
                                            "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, Otra) VALUES (", campos))
        End Using
    End Sub

    <Fact>
    Public Sub ActualizaTablaEscribeDecimalesConComaRegional()
        Dim cuencas As DataTable = bda.dtConsultaBD("SELECT CODIGO_CUENCA, SUPERFICIE_CUENCA FROM APO_CUENCAS ORDER BY CODIGO_CUENCA")
        cuencas.Rows(0)("SUPERFICIE_CUENCA") = 12.5
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' es-ES uses a comma as decimal separator. Finally restores the thread's culture so later
        ' tests on the thread keep theirs.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Using dialogos As New Dialogos()
                Assert.True(bda.ActualizaTabla(cuencas, "Delete APO_CUENCAS.* FROM APO_CUENCAS;", "CODIGO_CUENCA",
                                               "INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA) VALUES (", {"CODIGO_CUENCA", "SUPERFICIE_CUENCA"}))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' Reading back 12.5 shows the value survived being written under a comma culture.
        Assert.Equal(12.5, CDbl(bda.dtConsultaBD("SELECT SUPERFICIE_CUENCA FROM APO_CUENCAS WHERE CODIGO_CUENCA = 1").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub DtsetUpdateBDEscribeFilasCambiadasYNuevas()
        ' As EvalHid stores a chosen series file: the row of CodArchivo 3 changes.
        Dim datos As DataSet = bda.dtsetConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION WHERE APO_ARCHIVOS_SIMULACION.CodModelo = 9 ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", "APO_ARCHIVOS_SIMULACION")
        ' Row 3 in CodArchivo order is CodArchivo 3, as the final query confirms.
        datos.Tables("APO_ARCHIVOS_SIMULACION").Rows(3)("RUTA") = "Precipitacion.txt"
        ' Adds a new row with CodArchivo 12 and RUTA otro.txt.
        datos.Tables("APO_ARCHIVOS_SIMULACION").Rows.Add(9, 12, "OTRO", "otro.txt", "")

        bda.AbrirBDA()
        ' The select has no WHERE while the data came from a filtered query, and only the changed
        ' and added rows need writing.
        Assert.True(bda.dtsetUpdateBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION;", "APO_ARCHIVOS_SIMULACION", datos))
        bda.CerrarBDA()

        Assert.Equal("Precipitacion.txt,otro.txt", Columna("SELECT RUTA FROM APO_ARCHIVOS_SIMULACION WHERE CodArchivo IN (3, 12) ORDER BY CodArchivo"))
    End Sub

End Class
