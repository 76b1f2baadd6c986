''' <summary>
''' Writes Proyecto.Precipitacion to a temporary file in three forms: intact, with a closing
''' &lt;/SERIES&gt; line added, and with its &lt;CONFIGTABLA&gt; block removed. Each test runs
''' Form1.LecturaDetallada on it with its own Form1 and Dialogos. The intact file fills three start
''' dates from "10 1940", the Mes and Anyo accumulation entries and two precipitation columns, and
''' shows no message. Without the section, LecturaDetallada called with 2 shows one message, sets
''' ArchIncorr and leaves ColumETP as Nothing.
''' </summary>
Public Class LecturaDetalladaTests

    <Fact>
    Sub UnArchivoCorrectoLlenaFechasAcumulacionYColumnas()
        Dim ruta As String = Path.GetTempFileName()
        File.WriteAllText(ruta, Proyecto.Precipitacion)
        Using f As New Form1, d As New Dialogos()
            f.LecturaDetallada(ruta, 1)
            Assert.Equal(0, d.Mostrados)
            Assert.False(f.ArchIncorr)
            Assert.Equal({"10 1940", "11 1940", "12 1940"}, f.CB_FechIni.Items.Cast(Of String))
            Assert.Equal(3, f.CB_FechFin.Items.Count)
            Assert.Equal({"Mes", "Anyo"}, f.CB_Acumulados.Items.Cast(Of String))
            Assert.Equal({"Estacion A", "Estacion B"}, f.ColumPrecip)
        End Using
        File.Delete(ruta)
    End Sub

    <Fact>
    Sub ElCierreDeLasSeriesNoEsUnaFecha()
        Dim ruta As String = Path.GetTempFileName()
        ' Only the closing tag follows the three series rows, so both date lists must still hold
        ' exactly three entries and not read "</SERIES>" as a fourth date.
        File.WriteAllText(ruta, Proyecto.Precipitacion & vbCrLf & "</SERIES>" & vbCrLf)
        Using f As New Form1, d As New Dialogos()
            f.LecturaDetallada(ruta, 1)
            Assert.Equal({"10 1940", "11 1940", "12 1940"}, f.CB_FechIni.Items.Cast(Of String))
            Assert.Equal(3, f.CB_FechFin.Items.Count)
        End Using
        File.Delete(ruta)
    End Sub

    <Fact>
    Sub UnArchivoSinSeccionSeRechazaConAviso()
        Dim ruta As String = Path.GetTempFileName()
        File.WriteAllText(ruta, Proyecto.Precipitacion.Replace("<CONFIGTABLA>" & vbCrLf & "4" & vbCrLf, ""))
        Using f As New Form1, d As New Dialogos()
            f.LecturaDetallada(ruta, 2)
            Assert.Equal(1, d.Mostrados)
            Assert.True(f.ArchIncorr)
            Assert.Null(f.ColumETP)
        End Using
        File.Delete(ruta)
    End Sub

End Class
