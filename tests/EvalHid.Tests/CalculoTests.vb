''' <summary>
''' The run path on a project made from the default database: two sub-basins, Temez with Nieve1
''' on "Alta" and HBV on "Baja", one outflow point and one aquifer linked to elements of a small
''' basin-model database (a copy of bdDALVOLOR.0) whose scenario names a Simges inflow file.
''' </summary>
Public Class CalculoTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh project database.
    ''' Dispose deletes the folder around it, so files written by one test never reach the next.
    ''' </summary>
    Private ReadOnly rutaBD As String = Proyecto.Crear()
    Private ReadOnly carpeta As String = Path.GetDirectoryName(rutaBD)
    ''' <summary>
    ''' The basin-model database that CreaModeloAQT fills; the constructor stores its path in the
    ''' APO_ARCHIVOS_SIMULACION row at position 10 in CodArchivo order.
    ''' </summary>
    Private ReadOnly aqt As String = Path.Combine(carpeta, "aqt.mdb")
    ''' <summary>
    ''' The Simges inflow file that the scenario names ('aport.txt' in folder '.'). The calculation
    ''' test expects its data fields to be overwritten, and the error tests expect it unchanged.
    ''' </summary>
    Private ReadOnly simges As String = Path.Combine(carpeta, "aport.txt")

    Public Sub New()
        ' Temperature gets its own series file, copied from the precipitation text so that it has
        ' the same layout and length.
        File.WriteAllText(Path.Combine(carpeta, "Temperatura.txt"), Proyecto.Precipitacion.Replace("Estacion", "T"))
        ' Five header lines, then two data rows of year, month and two value fields. The row at
        ' index 5 (1940, month 10) is the one the first test reads back.
        File.WriteAllText(simges, "Cabecera 1" & vbCrLf & "Cabecera 2" & vbCrLf & "Cabecera 3" & vbCrLf & "Cabecera 4" & vbCrLf & "Cabecera 5" & vbCrLf &
                          "1940" & vbTab & "10" & vbTab & "0" & vbTab & "0" & vbCrLf & "1940" & vbTab & "11" & vbTab & "0" & vbTab & "0")
        ' Scenario 1 points at aport.txt next to the database. Elements 20 (river) and 21
        ' (aquifer) each have a TipoDato 202 series, in columns 1 and 2, and that series is what
        ' lets them pair with Simges.
        CreaModeloAQT(aqt, "INSERT INTO Escenario VALUES (1, 'Base', '.', 'aport.txt')",
                      "INSERT INTO Aportacion VALUES (1, 20, 3)",
                      "INSERT INTO TAuxEscElem VALUES (1, 20, 'Rio', 20, 1, 0), (1, 21, 'Acuifero', 20, 2, 0)",
                      "INSERT INTO TauxArchivos VALUES (1, 20, 202, 1), (1, 21, 202, 2)")
        ' Alta (1001) copies every default row of model type 1, snow rows included, while Baja
        ' (1002) copies only the TIPO_MODELO 0 rows of type 3. Outflow point 1 sits on element 20
        ' and aquifer 7 on element 21. APO_FECHA sets the period from 0 to 2 with accumulation on.
        Ejecuta(rutaBD, "INSERT INTO TAuxEscElem VALUES (1, 1001, 200, 'Alta', 0, 0, 1), (1, 1002, 200, 'Baja', 0, 0, 1)",
                "INSERT INTO APO_CUENCAS VALUES (1001, 100, 1, 1, 1, 1, 1, 1, 1, 1, 0, 1, 1, '', NULL), (1002, 50, 2, 2, 2, 0, 1, 1, 1, 1, 7, 3, 0, '', NULL)",
                "INSERT INTO APO_PARAMETROS SELECT 1001, CODIGO_PARAMETRO, VALORES_DEFECTO, TIPO_MODELO FROM APO_DEF_PARAMETROS WHERE CODIGO_TIPO_MODELO = 1",
                "INSERT INTO APO_VAR_ESTADO SELECT 1001, CODIGO_VARIABLE_ESTADO, VALORES_DEFECTO, TIPO_MODELO FROM APO_DEF_VAR_ESTADO WHERE CODIGO_TIPO_MODELO = 1",
                "INSERT INTO APO_PARAMETROS SELECT 1002, CODIGO_PARAMETRO, VALORES_DEFECTO, TIPO_MODELO FROM APO_DEF_PARAMETROS WHERE CODIGO_TIPO_MODELO = 3 AND TIPO_MODELO = 0",
                "INSERT INTO APO_VAR_ESTADO SELECT 1002, CODIGO_VARIABLE_ESTADO, VALORES_DEFECTO, TIPO_MODELO FROM APO_DEF_VAR_ESTADO WHERE CODIGO_TIPO_MODELO = 3 AND TIPO_MODELO = 0",
                "INSERT INTO APO_PUNTOS_DESAGUE VALUES (1, 'Salida', NULL, 20)",
                "INSERT INTO APO_ACUIFEROS VALUES (7, 'Acuifero', NULL, 21)",
                "UPDATE APO_FECHA SET FECHA_INI = 0, FECHA_FIN = 2, ACUMULACION = 1")
        ' Rows are picked by position in CodArchivo order, so these edits need the default row
        ' count and order. Position 5 gets the temperature file, and position 10 gets the
        ' basin-model database with EXTRA "1", which later tests change to "0" or "2".
        Dim bda As New GestorDeDatos.EditorBDA(rutaBD, 1)
        bda.AbrirBDA()
        Dim dts As DataSet = bda.dtsetConsultaBD("SELECT * FROM APO_ARCHIVOS_SIMULACION ORDER BY CodArchivo", "APO_ARCHIVOS_SIMULACION")
        dts.Tables(0).Rows(5)("RUTA") = "Temperatura.txt"
        dts.Tables(0).Rows(10)("RUTA") = aqt
        dts.Tables(0).Rows(10)("EXTRA") = "1"
        dts.Tables(0).Rows(11)("EXTRA") = "1"
        bda.dtsetUpdateBD("SELECT * FROM APO_ARCHIVOS_SIMULACION", "APO_ARCHIVOS_SIMULACION", dts)
        bda.CerrarBDA()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes the whole project folder, including aqt.mdb, aport.txt and every result file,
        ' even after a failed assertion.
        Directory.Delete(carpeta, True)
    End Sub

    ''' <summary>
    ''' Every statement must report success through InserSQL2, or the test fails at that point. With
    ''' no statements the editor is only opened and closed, and the returned editor is then used for
    ''' dtConsultaBD queries.
    ''' </summary>
    Private Shared Function Ejecuta(ruta As String, ParamArray sql() As String) As GestorDeDatos.EditorBDA
        Dim bda As New GestorDeDatos.EditorBDA(ruta, 1)
        bda.AbrirBDA()
        For Each orden As String In sql
            Assert.True(bda.InserSQL2(orden))
        Next
        bda.CerrarBDA()
        Return bda
    End Function

    ''' <summary>The first row of a result file's SERIES, split at its tabs.</summary>
    Private Function PrimeraFila(archivo As String) As String()
        ' If the <SERIES> tag is missing, IndexOf gives -1 and the file's first line is read
        ' instead.
        Dim lineas As String() = File.ReadAllLines(Path.Combine(carpeta, archivo))
        Return lineas(Array.IndexOf(lineas, "<SERIES>") + 1).Split(vbTab)
    End Function

    <Fact>
    Sub CalcularSimulaListaLosResultadosYPasaLasAportacionesASimges()
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.BT_Calcular.PerformClick()

            ' Dialogos records every message box, so an empty Textos means the whole run raised
            ' none.
            Assert.Empty(d.Textos)
            Assert.Equal("****Fin de simulación****", File.ReadAllLines(Path.Combine(carpeta, "Apo_errores.sal")).Last())
            ' The three result files may be listed in any order, so they are sorted before
            ' comparing.
            Assert.Equal({"Res_Acumulados.txt", "Res_Aportaciones.txt", "Res_Infiltraciones.txt"}, f.CB_Resultados.Items.Cast(Of String).OrderBy(Function(s) s))
            Assert.True(f.CB_Resultados.Visible)
            Assert.True(f.BT_Calcular.Enabled)
            ' E2S: Simges columns 1 and 2 take the outflow point's inflows and the aquifer's
            ' infiltration from the project folder.
            Dim fila As String() = File.ReadAllLines(simges)(5).Split(vbTab)
            ' Year and month stay as written. The two value fields must equal field 2 of the first
            ' SERIES row of each result file, and the inflow must differ from the 0 it started
            ' with.
            Assert.Equal({"1940", "10", PrimeraFila("Res_Aportaciones.txt")(2), PrimeraFila("Res_Infiltraciones.txt")(2)}, fila)
            Assert.NotEqual("0", fila(2))
            f.Close()
        End Using
    End Sub

    <Theory>
    <InlineData("UPDATE APO_PARAMETROS SET VALOR_PARAMETRO = 40 WHERE CODIGO_CUENCA = 1001 AND CODIGO_PARAMETRO = 101 AND TIPO_MODELO = 0", "<<Error 303 en la cuenca 1001 ""Alta"": Temez: humedad inicial mayor que Hmax>>")>
    <InlineData("UPDATE APO_UNIDADES SET Checked = 0", Nothing)>
    <InlineData("UPDATE APO_FECHA SET FECHA_INI = 1, FECHA_FIN = 0", "La fecha final es anterior a la fecha inicial.")>
    Sub UnErrorNoDejaResultadosNiElBotonDesactivado(sql As String, aviso As String)
        ' The breaking change is written before the form opens, so the run reads it.
        Ejecuta(rutaBD, sql)
        ' Kept to show that a failed run never lets E2S rewrite the Simges file.
        Dim original As String = File.ReadAllText(simges)
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.BT_Calcular.PerformClick()

            ' The engine's error line is shown; a failed write (no unit checked) stops silently;
            ' an end date one before the start (no period) stops before the engine.
            Assert.Equal(If(aviso Is Nothing, 0, 1), d.Textos.Count)
            If aviso IsNot Nothing Then Assert.Contains(aviso, d.Textos(0))
            ' Apo_errores.sal must exist only for the engine's error (the message starting with
            ' "<<"); in the other two cases it must not exist.
            Assert.Equal(aviso IsNot Nothing AndAlso aviso.StartsWith("<<"), File.Exists(Path.Combine(carpeta, "Apo_errores.sal")))
            Assert.False(f.CB_Resultados.Visible)
            Assert.True(f.BT_Calcular.Enabled)
            Assert.Equal(original, File.ReadAllText(simges))
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub EscribirArchivosQuitaUnE2SConfigQueYaNoVale()
        ' With the basin-model database gone, the write has nothing to pair with Simges. The four
        ' .inp files must still be written, and the planted E2S.config must be deleted.
        File.Delete(aqt)
        File.WriteAllText(Path.Combine(carpeta, "E2S.config"), "<ARCHIVOCONFIGE2S>")
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.BT_EscrArch.PerformClick()

            For Each archivo As String In {"Apo_Modelos.inp", "Apo_Archivos.inp", "Apo_Config.inp", "Apo_etiquetas.inp"}
                Assert.True(File.Exists(Path.Combine(carpeta, archivo)), archivo)
            Next
            Assert.False(File.Exists(Path.Combine(carpeta, "E2S.config")))
            Assert.True(f.BT_EscrArch.Enabled)
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub EscribirArchivosAvisaSiFaltaElArchivoDeEtiquetas()
        ' The labels file is in the program folder, not the project folder. Finally restores it,
        ' so a failed assertion doesn't leave it missing for other tests.
        Dim etiquetas As String = Path.Combine(Application.StartupPath, "Apo_etiquetas.inp")
        File.Move(etiquetas, etiquetas & ".aparte")
        Try
            Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
                f.BT_EscrArch.PerformClick()

                Assert.Equal({"Falta un archivo necesario en la carpeta del programa (Apo_etiquetas.inp)."}, d.Textos)
                Assert.True(f.BT_EscrArch.Enabled)
                f.Close()
            End Using
        Finally
            File.Move(etiquetas & ".aparte", etiquetas)
        End Try
    End Sub

    <Fact>
    Sub EscribirArchivosNoEmparejaConSimgesUnElementoSinSerie()
        ' Elements 22 and 23 have no TipoDato 202 column: the point on 22 (before the one on 20)
        ' and the aquifer on 23 (after the one on 21) get no pair.
        Ejecuta(aqt, "INSERT INTO TAuxEscElem VALUES (1, 22, 'Canal', 20, 3, 0), (1, 23, 'Manantial', 20, 4, 0)")
        ' CODIGO_CUENCA - 1000 sends basin 1001 to point 1 and basin 1002 to point 2. 1009 -
        ' CODIGO_CUENCA sends 1001 to aquifer 8 and 1002 to aquifer 7. Point 1 moves to element
        ' 22, and the new point 2 takes element 20.
        Ejecuta(rutaBD, "UPDATE APO_PUNTOS_DESAGUE SET COD_AQUATOOL = 22", "INSERT INTO APO_PUNTOS_DESAGUE VALUES (2, 'Rio', NULL, 20)",
                "INSERT INTO APO_ACUIFEROS VALUES (8, 'Manantial', NULL, 23)", "UPDATE APO_CUENCAS SET COD_DESAGUE_SUP = CODIGO_CUENCA - 1000, COD_ACUIF_DESAGUE = 1009 - CODIGO_CUENCA")
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.BT_EscrArch.PerformClick()

            Dim lineas As List(Of String) = File.ReadAllLines(Path.Combine(carpeta, "E2S.config")).ToList()
            ' Returns the lines between an opening tag and its closing tag. If the tag is missing,
            ' IndexOf gives -1 and the block starts at the file's first line.
            Dim bloque = Function(etiqueta As String) lineas.Skip(lineas.IndexOf("<" & etiqueta & ">") + 1).TakeWhile(Function(l) l <> "</" & etiqueta & ">")
            ' Each block is a count line, then one tab-separated line per pair; only one pair is
            ' expected in each block.
            Assert.Equal({"1", "2" & vbTab & "1"}, bloque("SUSTITUCIONAPORTACIONES"))
            Assert.Equal({"1", "1" & vbTab & "2"}, bloque("SUSTITUCIONINFILTRACIONES"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub EscribirArchivosVuelveAPedirElEscenarioSiSeCancelo()
        ' No scenario is stored and the basin-model database has two: the first write is cancelled
        ' at the choice, the second one picks the second scenario.
        Ejecuta(aqt, "INSERT INTO Escenario VALUES (2, 'Futuro', '.', 'aport.txt')")
        Ejecuta(rutaBD, "UPDATE APO_ARCHIVOS_SIMULACION SET EXTRA = '0' WHERE CodArchivo = 10")
        Dim config As String = Path.Combine(carpeta, "E2S.config")
        Dim eleccion As Integer = -1
        ' The WinForms timer ticks on the UI thread, so it fires inside the modal loop that
        ' PerformClick enters. It stops itself once it has answered and is restarted before the
        ' second click.
        Using d As New Dialogos(), reloj As New Timer With {.Interval = 50}, f As Form1 = Proyecto.Abrir(rutaBD)
            AddHandler reloj.Tick, Sub()
                                       For Each fe As FormEscenario In Application.OpenForms.OfType(Of FormEscenario).ToList()
                                           If fe.Modal Then
                                               reloj.Stop()
                                               ' SelectedIndex -1 with Cancel is the cancelled
                                               ' choice, and index 1 with Accept picks the second
                                               ' scenario, whose code is 2.
                                               fe.CB_Escenario.SelectedIndex = eleccion
                                               If eleccion = -1 Then fe.BT_Cancelar.PerformClick() Else fe.BT_Aceptar.PerformClick()
                                           End If
                                       Next
                                   End Sub
            reloj.Start()
            f.BT_EscrArch.PerformClick()
            Assert.False(File.Exists(config))
            ' The handler reads eleccion at its next tick, so setting it before restarting the
            ' timer decides the second answer.
            eleccion = 1
            reloj.Start()
            f.BT_EscrArch.PerformClick()

            Dim lineas As String() = File.ReadAllLines(config)
            Assert.Equal("2", lineas(Array.IndexOf(lineas, "<ESCENARIO>") + 1))
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub CargarParametrosDevuelveLosValoresDeUnArchivoEscrito()
        ' Alta's snow model becomes Nieve2, its parameters and states stored out of code order.
        Ejecuta(rutaBD, "UPDATE APO_CUENCAS SET TIPO_MODELO_NIEVE = 2 WHERE CODIGO_CUENCA = 1001", "DELETE FROM APO_PARAMETROS WHERE TIPO_MODELO = 1", "DELETE FROM APO_VAR_ESTADO WHERE TIPO_MODELO = 1",
                "INSERT INTO APO_PARAMETROS SELECT 1001, CODIGO_PARAMETRO, VALORES_DEFECTO, 1 FROM APO_DEF_PARAMETROS WHERE CODIGO_TIPO_MODELO = 2 AND TIPO_MODELO = 1 ORDER BY CODIGO_PARAMETRO DESC",
                "INSERT INTO APO_VAR_ESTADO VALUES (1001, 22, 5, 1), (1001, 21, 10, 1)")
        Dim bda As GestorDeDatos.EditorBDA = Ejecuta(rutaBD)
        ' States get TIPO_MODELO + 10, so they sort after each basin's parameters. Ordering by
        ' basin, type and code makes the before and after lists comparable whatever the storage
        ' order.
        Dim consulta As String = "SELECT CODIGO_CUENCA, CODIGO_PARAMETRO, VALOR_PARAMETRO, TIPO_MODELO FROM APO_PARAMETROS UNION ALL SELECT CODIGO_CUENCA, CODIGO_VARIABLE_ESTADO, VALOR_VARIABLE_ESTADO, TIPO_MODELO + 10 FROM APO_VAR_ESTADO ORDER BY 1, 4, 2"
        Dim valores = Function() bda.dtConsultaBD(consulta, False).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToList()
        ' Snapshot taken before the write, while the values are still the defaults that were
        ' inserted.
        Dim escritos As List(Of String) = valores()
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.BT_EscrArch.PerformClick()
            ' Zeroing every value after the files are written means a matching list afterwards can
            ' only come from reading Apo_Modelos.inp back.
            Ejecuta(rutaBD, "UPDATE APO_PARAMETROS SET VALOR_PARAMETRO = 0", "UPDATE APO_VAR_ESTADO SET VALOR_VARIABLE_ESTADO = 0")
            ' Dialogos types this path into the open-file dialog that loading the parameters
            ' shows.
            d.Archivo = Path.Combine(carpeta, "Apo_Modelos.inp")
            ' Read with two spaces between the values, as an edited file may have them, under a
            ' culture whose decimal separator is a comma.
            File.WriteAllText(d.Archivo, File.ReadAllText(d.Archivo).Replace(" ", "  "))
            Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' de-DE uses a comma as its decimal separator; the old culture is restored in Finally
            ' so later tests keep it.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                f.CargarParámetrosToolStripMenuItem.PerformClick()
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = cultura
            End Try

            Assert.Equal({"Se han importado correctamente los parámetros y las condiciones iniciales a EvalHid."}, d.Textos)
            ' 25 rows across both basins; a non-empty snapshot keeps the final comparison from
            ' passing on two empty lists.
            Assert.Equal(25, escritos.Count)
            Assert.Equal(escritos, valores())
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub ExportarResultadosEscribeLosAcumuladosEnLaBaseDeDatosDelModeloDeCuenca()
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.BT_Calcular.PerformClick()
            f.ExportarResultadosABDToolStripMenuItem.PerformClick()

            ' One row a year (the accumulation column) of each basin's inflow (909) and recharge (908).
            Dim filas As DataTable = Ejecuta(aqt).dtConsultaBD("SELECT CodElemento, CodEscenario, Annio, Mes, TipoDato FROM ResulMensualHistor ORDER BY CodElemento, TipoDato", False)
            Assert.Equal({"1001 1 1940 10 908", "1001 1 1940 10 909", "1002 1 1940 10 908", "1002 1 1940 10 909"}, filas.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
            ' The project database's own ResulMensualHistor must stay empty, because the export
            ' writes only to the basin-model database.
            Assert.Equal(0, Ejecuta(rutaBD).dtConsultaBD("SELECT * FROM ResulMensualHistor", False).Rows.Count)
            ' Exactly one message box, whatever its text.
            Assert.Single(d.Textos)
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub ExportarNadaMasAbrirUsaElEscenarioDelProyecto()
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            ' The first session only calculates and leaves its results in the folder; the second
            ' session opens anew and exports without calculating.
            f.BT_Calcular.PerformClick()
            f.Close()
        End Using
        ' The basin-model database defines only scenario 1. Every exported row carrying
        ' CodEscenario 2 therefore shows that the export took the scenario stored in EXTRA.
        Ejecuta(rutaBD, "UPDATE APO_ARCHIVOS_SIMULACION SET EXTRA = '2' WHERE CodArchivo = 10")
        Using d As New Dialogos(), f As Form1 = Proyecto.Abrir(rutaBD)
            f.ExportarResultadosABDToolStripMenuItem.PerformClick()
            Assert.Equal({"2"}, Ejecuta(aqt).dtConsultaBD("SELECT DISTINCT CodEscenario FROM ResulMensualHistor", False).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
            f.Close()
        End Using
    End Sub

End Class
