''' <summary>
''' E2S on the config EvalHid writes when the scenario has no Aportacion rows: the inflow block
''' is empty.
''' </summary>
Public Class E2SSustitucionVaciaTests

    <Fact>
    Public Sub UnBloqueVacioNoSustituyeNada()
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        Try
            For Each nombre As String In {"E2S.config", "aport.txt", "evalhid_q.txt", "evalhid_inf.txt"}
                File.Copy(Path.Combine(ControlDatosLibTests.Datos, nombre), Path.Combine(carpeta, nombre))
            Next
            Dim config As String = Path.Combine(carpeta, "E2S.config")
            File.WriteAllText(config, File.ReadAllText(config).Replace("2" & vbCrLf & "1" & vbTab & "2" & vbCrLf & "3" & vbTab & "1" & vbCrLf, ""))
            Dim inicio As New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "E2S.exe") & """")
            inicio.WorkingDirectory = carpeta
            inicio.UseShellExecute = False
            Using proceso As Diagnostics.Process = Diagnostics.Process.Start(inicio)
                Assert.True(proceso.WaitForExit(60000))
                Assert.Equal(0, proceso.ExitCode)
            End Using

            ' The inflow columns stay; the infiltration pair 2-3 still fills column 4.
            Assert.Contains("Fin: ", File.ReadAllText(Path.Combine(carpeta, "E2S_incidencias.sal")))
            Assert.Equal("1980" & vbTab & "10" & vbTab & "0" & vbTab & "0" & vbTab & "8.1", File.ReadAllLines(Path.Combine(carpeta, "aport.txt"))(5))
        Finally
            Directory.Delete(carpeta, True)
        End Try
    End Sub

End Class
