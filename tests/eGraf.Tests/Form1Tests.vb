''' <summary>
''' Starts eGraf's main window with the command line EvalHid sends, and works its modules the way
''' a user clicks them.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private Shared ReadOnly Datos As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "tests", "eGraf.Tests", "Datos")
    Private Shared ReadOnly DatosGestor As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "tests", "GestorDeDatos.Tests", "Datos")
    Private ReadOnly Ventanas As New List(Of Form1)

    Private Function Abre(ByVal archivo As String, Optional ByVal archivo2 As String = "", Optional ByVal etiquetas As String = "") As Form1
        Dim ventana As New Form1
        ventana.Comando = "<egraf><CODIGOPROGRAMA>9</CODIGOPROGRAMA><ARCHIVO>" & archivo & "</ARCHIVO><ARCHIVO2>" & archivo2 & "</ARCHIVO2>" & etiquetas & "</egraf>"
        ventana.Show()
        Application.DoEvents()
        Ventanas.Add(ventana)
        Return ventana
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each ventana In Ventanas
            ventana.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub CargaResultadoYObservadoDeLaLineaDeComandos()
        Dim ventana As Form1 = Abre(Path.Combine(DatosGestor, "A_mensual.txt"), Path.Combine(DatosGestor, "A_obs.txt"))
        ventana.Add.BT_Anyadir.PerformClick()
        ventana.TB_Menus.SelectedTab = ventana.TP_Observed
        ventana.Observados.BT_Anyadir.PerformClick()

        Dim series = ventana.Grafico.Chart1.Series
        Assert.Equal("Graficos AquaTool -- Resultados EvalHid - prueba", ventana.Text)
        Assert.Equal({"Aportacion - Cuenca A", "Aforo - Estacion 8001"}, series.Select(Function(s) s.Name))
        Assert.Equal({"Line", "Point"}, series.Select(Function(s) s.ChartType.ToString()))
        Assert.Equal({0, 3}, ventana.Grafico.Serie_Resultado)
        ' Monthly X values are the first day of each month, October 2000 to September 2002.
        Assert.Equal(24, series(0).Points.Count)
        Assert.Equal(New Date(2000, 10, 1).ToOADate(), series(0).Points(0).XValue)
        Assert.Equal(New Date(2002, 9, 1).ToOADate(), series(1).Points(23).XValue)
        Assert.Equal(16.928, series(0).Points(2).YValues(0))
        Assert.Equal(10.391, series(1).Points(0).YValues(0))
    End Sub

    <Fact>
    Public Sub CopiarDatosDeUnaSerieMasCortaQueLaPrimera()
        Dim ventana As Form1 = Abre(Path.Combine(DatosGestor, "A_mensual.txt"), Path.Combine(Datos, "A_obs_12.txt"))
        ventana.Add.BT_Anyadir.PerformClick()
        ventana.TB_Menus.SelectedTab = ventana.TP_Observed
        ventana.Observados.BT_Anyadir.PerformClick()

        ' The pointer rests on the 12-month observed series, as before its legend menu opens.
        Dim grafico As Chart = ventana.Grafico.Chart1
        grafico.Refresh()
        Dim punto As Point = (From x In Enumerable.Range(0, grafico.Width), y In Enumerable.Range(0, grafico.Height) Where grafico.HitTest(x, y).Series Is grafico.Series(1) Select New Point(x, y)).First()
        GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grafico, {New MouseEventArgs(MouseButtons.None, 0, punto.X, punto.Y, 0)})
        ventana.Grafico.CopiarToolStripMenuItem.PerformClick()

        Dim lineas As String() = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(13, lineas.Length)
        Assert.EndsWith(vbTab & "6.774", lineas(12))
    End Sub

    <Fact>
    Public Sub ActualizarSinArchivoSigueAdelante()
        Dim ventana As Form1 = Abre("")
        Using d As New Dialogos()
            ventana.Grafico.BT_Refresh.PerformClick()
        End Using

        ' With no file behind the chart the reload fails in its own Try, and the window is usable. The
        ' temp file, saved at the root (or refused there with a message), stays, as in the first
        ' commit: loading it emptied Arch1, so the delete's path can't be formed.
        Assert.True(ventana.Enabled)
        File.Delete(Path.DirectorySeparatorChar & "TempRefresh.gat")
    End Sub

    <Fact>
    Public Sub ElElementoQuePideElModeloSeDibujaAlAbrir()
        Dim ventana As Form1 = Abre(Path.Combine(Datos, "D_simges.txt"), "", "<MODELO>SIMGES</MODELO><TIPOELEMENTO>12</TIPOELEMENTO><CODELEMENTO>101</CODELEMENTO>")

        ' The reservoir of code 101 and its volume, result 322.
        Dim serie As Series = ventana.Grafico.Chart1.Series.Single()
        Assert.Equal("Embalse - Embalse Norte - Volumen", serie.Name)
        Assert.Equal(20.0, serie.Points(0).YValues(0))
    End Sub

    <Fact>
    Public Sub AgrupaPorAnyoSumandoHastaElUltimoMesSuelto()
        Dim ventana As Form1 = Abre(Path.Combine(Datos, "I_ultimo_mes.txt"))
        ventana.Add.BT_Anyadir.PerformClick()
        ventana.TB_Menus.SelectedTab = ventana.TP_Analysis
        ventana.Analisis.CB_Fexas.SelectedItem = "Año"
        ventana.Analisis.CB_Agrupac.SelectedIndex = 0
        ventana.Analisis.BT_Mostrar.PerformClick()

        ' October to December 2000, the whole of 2001, and January 2002 alone.
        Dim puntos = ventana.Grafico.Chart1.Series(0).Points
        Assert.Equal({7.5, 120, 16.5}, puntos.Select(Function(p) p.YValues(0)))
        Assert.Equal({New Date(2000, 1, 1), New Date(2001, 1, 1), New Date(2002, 1, 1)}, puntos.Select(Function(p) Date.FromOADate(p.XValue)))
    End Sub

    <Fact>
    Public Sub ElPromedioTrasUnaSumaDevuelveElEjeXAutomatico()
        Dim ventana As Form1 = Abre(Path.Combine(DatosGestor, "A_mensual.txt"))
        ventana.Add.BT_Anyadir.PerformClick()
        ventana.TB_Menus.SelectedTab = ventana.TP_Analysis
        ventana.Analisis.CB_Fexas.SelectedItem = "Año"
        ventana.Analisis.CB_Agrupac.SelectedIndex = 0
        ventana.Analisis.BT_Mostrar.PerformClick()
        ventana.Analisis.CB_Agrupac.SelectedIndex = 1
        ventana.Analisis.BT_Mostrar.PerformClick()

        ' The "Año Promedio" point, first by position, sets the X range instead of the years that
        ' the sums fixed.
        Dim eje As Axis = ventana.Grafico.Chart1.ChartAreas(0).AxisX
        Assert.Equal("Año Promedio", ventana.Grafico.Chart1.Series(0).Points.Single().AxisLabel)
        Assert.Equal({1.0, 1.0}, {eje.Minimum, eje.Maximum})
    End Sub

    <Fact>
    Public Sub TablaDeValoresDeUnArchivoDeCodigoCero()
        Dim ventana As Form1 = Abre(Path.Combine(Datos, "G_cero.txt"))
        ventana.Add.BT_Anyadir.PerformClick()
        ventana.Grafico.BT_Table.PerformClick()
        Application.DoEvents()

        ' No period to group by; the table keeps all ten values under the same X label.
        Dim formulario As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = "Tabla de valores")
        Dim tabla As DataTable = DirectCast(formulario.Controls.OfType(Of TablaResumen).Single().DGV_Tabla.DataSource, DataTable)
        formulario.Dispose()
        Assert.False(ventana.Analisis.Enabled)
        Assert.Equal({0, 1.5, 3, 4.5, 6, 7.5, 9, 10.5, 12, 13.5}, tabla.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("Serie 1"))))
    End Sub

    <Fact>
    Public Sub UnaPlantillaGuardadaRehaceElGrafico()
        Dim plantilla As String = Path.GetTempFileName()
        Dim origen As Form1 = Abre(Path.Combine(DatosGestor, "A_mensual.txt"), Path.Combine(DatosGestor, "A_obs.txt"))
        origen.Add.BT_Anyadir.PerformClick()
        origen.TB_Menus.SelectedTab = origen.TP_Observed
        origen.Observados.BT_Anyadir.PerformClick()
        origen.Grafico.EditarSerie("Cuenca A", SeriesChartType.Line, 1, Color.Green, ChartDashStyle.Dash, 0)
        origen.Grafico.TituloEjeY = "hm3"
        origen.Grafico.CrearNuevoGraf(1, 0)
        origen.Grafico.GuardaTemp(plantilla)

        Dim copia As Form1 = Abre(Path.Combine(Datos, "E_probab.txt"))
        Assert.True(copia.Grafico.CargaTemp(plantilla))
        File.Delete(plantilla)
        Dim series = copia.Grafico.Chart1.Series
        Assert.Equal({"Cuenca A", "Aforo - Estacion 8001"}, series.Select(Function(s) s.Name))
        Assert.Equal({0, 3}, copia.Grafico.Serie_Resultado)
        Assert.Equal(ChartDashStyle.Dash, series(0).BorderDashStyle)
        Assert.Equal(AxisType.Secondary, series(0).YAxisType)
        Assert.Equal(Color.Green.ToArgb(), series(0).Color.ToArgb())
        Assert.Equal(SeriesChartType.Point, series(1).ChartType)
        Assert.Equal("hm3", copia.Grafico.TituloEjeY)
        ' The grouping by year comes back: 2000, 2001 and 2002 totals.
        Assert.Equal({40.928, 120, 79.072}, series(0).Points.Select(Function(p) Math.Round(p.YValues(0), 3)))
    End Sub

    <Fact>
    Public Sub ProbabilidadesDelCodigo14()
        Dim ventana As Form1 = Abre(Path.Combine(Datos, "E_probab.txt"))
        ventana.Add.BT_Anyadir.PerformClick()

        ' One series per probability of VALORESX, with the volume title of result code 715.
        Dim series = ventana.Grafico.Chart1.Series
        Assert.Equal({"10", "50", "90"}, series.Select(Function(s) s.Name))
        Assert.Equal(12, series(2).Points.Count)
        Assert.Equal("Volumen", ventana.Grafico.TituloEjeY)

        ' The monthly view offered for this element: one curve of non-exceedance for March.
        Assert.True(ventana.Add.CB_SR_Mensual.Visible)
        ventana.Add.CB_SR_Mensual.Checked = True
        ventana.Add.CB_SR_Meses.SelectedIndex = 2
        ventana.Add.BT_Anyadir.PerformClick()
        Dim curva As Series = series.Single()
        Assert.Equal({90.0, 50, 10}, curva.Points.Select(Function(p) p.XValue))
        Assert.Equal({100.4, 68.4, 36.4}, curva.Points.Select(Function(p) p.YValues(0)))
        Assert.Equal("Probabilidad", ventana.Grafico.TituloEjeX)
    End Sub

    <Fact>
    Public Sub SimriskPideElSegundoEmbalseDelArchivoYActualizarNoRepiteLosMeses()
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        File.Copy(Path.Combine(Datos, "F_orden.txt"), Path.Combine(carpeta, "F_orden.txt"))
        Dim ventana As Form1 = Abre(Path.Combine(carpeta, "F_orden.txt"), "", "<MODELO>SIMRISK</MODELO><TIPOELEMENTO>12</TIPOELEMENTO><CODELEMENTO>101</CODELEMENTO>")

        ' The lists put Embalse Norte first; its series are the last three of the file.
        Dim series = ventana.Grafico.Chart1.Series
        Assert.Equal({"10", "50", "90"}, series.Select(Function(s) s.Name))
        Assert.Equal(28.0, series(2).Points(0).YValues(0))

        ' Actualizar loads the lists again, and the month list keeps its twelve months.
        Using d As New Dialogos()
            ventana.Grafico.BT_Refresh.PerformClick()
        End Using
        Directory.Delete(carpeta, True)
        Assert.Equal(12, ventana.Add.CB_SR_Meses.Items.Count)
    End Sub

    <Fact>
    Public Sub BorrarUnaSerieEnLaCopiaDejaElGraficoOriginal()
        Dim ventana As Form1 = Abre(Path.Combine(DatosGestor, "A_mensual.txt"), Path.Combine(DatosGestor, "A_obs.txt"))
        ventana.Add.BT_Anyadir.PerformClick()
        ventana.TB_Menus.SelectedTab = ventana.TP_Observed
        ventana.Observados.BT_Anyadir.PerformClick()
        ventana.Grafico.Chart1_DoubleClick(ventana.Grafico.Chart1, EventArgs.Empty)

        ' In the copy's window, the pointer rests on the first series and its menu deletes it.
        Dim formulario As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = "Second_eGraf 1")
        Dim copia As Charter_Grafico = formulario.Controls.OfType(Of Charter_Grafico).Single()
        Dim grafico As Chart = copia.Chart1
        grafico.Refresh()
        Dim punto As Point = (From x In Enumerable.Range(0, grafico.Width), y In Enumerable.Range(0, grafico.Height) Where grafico.HitTest(x, y).Series Is grafico.Series(0) Select New Point(x, y)).First()
        GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grafico, {New MouseEventArgs(MouseButtons.None, 0, punto.X, punto.Y, 0)})
        copia.BorrarToolStripMenuItem.PerformClick()
        formulario.Dispose()

        Assert.Equal({3}, copia.Serie_Resultado)
        Assert.Equal({0, 3}, ventana.Grafico.Serie_Resultado)
    End Sub

    <Fact>
    Public Sub PegaLasFilasCopiadasDeUnaHojaDeCalculo()
        Dim tabla As New DataTable
        tabla.Columns.Add("Nombre")
        tabla.Columns.Add("A")
        tabla.Columns.Add("B")
        tabla.Rows.Add("x")
        Using formulario As New Form
            Dim rejilla As New DataGridView
            formulario.Controls.Add(rejilla)
            rejilla.DataSource = tabla
            formulario.Show()
            Clipboard.SetText("1" & vbTab & "2" & vbCrLf & "3" & vbTab & "4" & vbCrLf)
            Dim funciones As New FuncionesEspeciales
            funciones.PegarTablaDePortapapeles(rejilla, tabla)

            ' Spreadsheets end each line with CR LF; no cell keeps the CR.
            Assert.Equal(2, tabla.Rows.Count)
            Assert.Equal({"1", "2", "3", "4"}, {CStr(rejilla.Rows(0).Cells(1).Value), CStr(rejilla.Rows(0).Cells(2).Value), CStr(rejilla.Rows(1).Cells(1).Value), CStr(rejilla.Rows(1).Cells(2).Value)})
        End Using
    End Sub
End Class
