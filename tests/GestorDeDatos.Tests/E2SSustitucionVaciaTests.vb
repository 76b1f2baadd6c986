Partial Public Class E2STests

    ''' <summary>
    ''' E2S on the config EvalHid writes when the scenario has no Aportacion rows: the inflow block
    ''' is empty.
    ''' </summary>
    <Fact>
    Public Sub UnBloqueVacioNoSustituyeNada()
        Dim config As String = Path.Combine(carpeta, "E2S.config")
        File.WriteAllText(config, File.ReadAllText(config).Replace("2" & vbCrLf & "1" & vbTab & "2" & vbCrLf & "3" & vbTab & "1" & vbCrLf, ""))

        Assert.Contains("Fin: ", EjecutaE2S())

        ' The inflow columns stay; the infiltration pair 2-3 still fills column 4.
        Assert.Equal("1980" & vbTab & "10" & vbTab & "0" & vbTab & "0" & vbTab & "8.1", File.ReadAllLines(Path.Combine(carpeta, "aport.txt"))(5))
    End Sub

End Class
