''' <summary>
''' Runs E2S.exe in a folder holding a copy of the E2S examples, as EvalHid starts it.
''' </summary>
Public Class E2STests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a fresh random folder, which Dispose removes.
    ''' </summary>
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(carpeta)
        ' Copies the config, the inflow file that E2S rewrites, and the two EvalHid series files
        ' it reads.
        For Each nombre As String In {"E2S.config", "aport.txt", "evalhid_q.txt", "evalhid_inf.txt"}
            File.Copy(Path.Combine(ControlDatosLibTests.Datos, nombre), Path.Combine(carpeta, nombre))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(carpeta, True)
    End Sub

    Private Function EjecutaE2S() As String
        ' The path is quoted so that a folder with spaces stays one argument to mono.
        Dim inicio As New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "E2S.exe") & """")
        ' The copied files are found through this working folder.
        inicio.WorkingDirectory = carpeta
        inicio.UseShellExecute = False
        ' Without a display an EditorBDA message box fails at once instead of waiting for a click.
        inicio.EnvironmentVariables.Remove("DISPLAY")
        Using proceso As Diagnostics.Process = Diagnostics.Process.Start(inicio)
            ' The one-minute limit turns a hang into a failure. Exit code 0 is required even in
            ' the error cases, which report through the log.
            Assert.True(proceso.WaitForExit(60000))
            Assert.Equal(0, proceso.ExitCode)
        End Using
        ' The log is read whole, so after two runs it holds the lines of both.
        Return File.ReadAllText(Path.Combine(carpeta, "E2S_incidencias.sal"))
    End Function

    <Fact>
    Public Sub Sustitucion1CambiaLasColumnasElegidasDosVeces()
        Dim original As String = File.ReadAllText(Path.Combine(carpeta, "aport.txt"))
        EjecutaE2S()
        Dim log As String = EjecutaE2S()

        ' Both runs end; the second one reads the file the first one wrote.
        Assert.Equal(2, log.Split({"Fin: "}, StringSplitOptions.None).Length - 1)
        ' After both runs the .bak still equals the pre-run text, so the second run did not
        ' replace it.
        Assert.Equal(original, File.ReadAllText(Path.Combine(carpeta, "aport.txt.bak")))
        ' Pairs 1-2 and 3-1 of inflows and 2-3 of infiltrations: columns 2, 3 and 4 take inflow
        ' series 3 and 1 and infiltration series 2; the header, year and month stay.
        Dim lineas As String() = File.ReadAllLines(Path.Combine(carpeta, "aport.txt"))
        Assert.Equal({"Cabecera 1", "Cabecera 2", "Cabecera 3", "Cabecera 4", "Cabecera 5"}, lineas.Take(5))
        ' The values match one run's output even after two runs, so they come from the EvalHid
        ' series and not from aport.txt's own columns.
        Assert.Equal({"1980" & vbTab & "10" & vbTab & "3.1" & vbTab & "1.1" & vbTab & "8.1",
                      "1980" & vbTab & "11" & vbTab & "3.2" & vbTab & "1.2" & vbTab & "8.2",
                      "1980" & vbTab & "12" & vbTab & "3.3" & vbTab & "1.3" & vbTab & "8.3"}, lineas.Skip(5))
    End Sub

    <Theory>
    <InlineData("E2S.config", "<SUSTITUCION>" & vbCrLf & "1" & vbCrLf & "</SUSTITUCION>", "", "No existe o hay un error en la etiqueta SUSTITUCION.")>
    <InlineData("evalhid_q.txt", "<CONFIGTABLA>" & vbCrLf & "5", "<CONFIGTABLA>" & vbCrLf & "4", "No tiene el formato de fecha correcto.")>
    <InlineData("E2S.config", "1" & vbTab & "2", "1 2", "Error en la lectura de la etiqueta SUSTITUCIONAPORTACIONES.")>
    <InlineData("evalhid_inf.txt", "11" & vbTab & "1980" & vbTab & "9.2" & vbTab & "8.2", "11", "Error en la lectura del archivo de Infiltraciones de EvalHid.")>
    Public Sub UnErrorDejaElArchivoDeSimgesComoEstaba(archivo As String, antes As String, despues As String, aviso As String)
        Dim ruta As String = Path.Combine(carpeta, archivo)
        Dim texto As String = File.ReadAllText(ruta)
        ' Checking the text first keeps a Replace that matches nothing from passing unnoticed.
        Assert.Contains(antes, texto)
        File.WriteAllText(ruta, texto.Replace(antes, despues))
        Dim original As String = File.ReadAllText(Path.Combine(carpeta, "aport.txt"))

        Dim log As String = EjecutaE2S()

        Assert.Contains(aviso, log)
        Assert.DoesNotContain("Fin: ", log)
        ' When E2S stops on an error, the inflow file is left as it was and no backup is made.
        Assert.Equal(original, File.ReadAllText(Path.Combine(carpeta, "aport.txt")))
        Assert.False(File.Exists(Path.Combine(carpeta, "aport.txt.bak")))
    End Sub

End Class
