''' <summary>
''' Reads the example result files as eGraf and EvalHid do, through RutaArchivResult.
''' </summary>
Public Class ControlDatosLibTests

    ''' <summary>
    ''' Goes up from the test binaries to the example files; E2STests copies its inputs from here
    ''' too.
    ''' </summary>
    Friend Shared ReadOnly Datos As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "tests", "GestorDeDatos.Tests", "Datos")

    <Fact>
    Public Sub LeeResultadoConValoresYEjeX()
        Dim lector As New ControlDatosLib
        ' No load call follows, so the assertions rely on this assignment having read the file.
        lector.RutaArchivResult(0) = Path.Combine(Datos, "A_mensual.txt")

        Assert.True(lector.LecturaCorrecta)
        Assert.Equal({"Tipo", "Subcuenca"}, lector.DameEtiquetasDespleg)
        ' There are 24 values, one per month from October 2000 to September 2002, as the axis
        ' below shows.
        Assert.Equal(24, lector(0).Length)
        ' Values are kept as the strings written in the file.
        Assert.Equal("16.928", lector(0)(2))
        Assert.Equal("7.75", lector(2)(23))
        Dim eje As Date() = lector.DameLeyendaX(0)
        Assert.Equal(New Date(2000, 10, 1), eje(0))
        Assert.Equal(New Date(2002, 9, 1), eje(23))
    End Sub

    <Fact>
    Public Sub LeeObservadoFrenteAlSimulado()
        Dim lector As New ControlDatosLib
        lector.RutaArchivResult(0) = Path.Combine(Datos, "A_mensual.txt")
        ' Index 1 takes the observed file, read against the simulated one at index 0.
        lector.RutaArchivResult(1) = Path.Combine(Datos, "A_obs.txt")

        Assert.True(lector.LecturaCorrecta)
        ' The observed series follows the three simulated ones.
        Assert.Equal("10.391", lector(3)(0))
        Assert.Equal("6.774", lector(3)(23))
        Assert.Equal(New Date(2002, 9, 1), CType(lector.DameLeyendaX(3), Date())(23))
    End Sub

    <Fact>
    Public Sub LeeObservadoConFechasDeRangoFrenteAlSimulado()
        ' Code -11: the observed file keeps its month and year columns, and ANIINI to MESFIN give
        ' the axis.
        Dim observado As String = Path.GetTempFileName()
        ' Replacing -2 with -11 changes the file's code, and the appended tags give the range from
        ' October 2000 to September 2002.
        File.WriteAllText(observado, File.ReadAllText(Path.Combine(Datos, "A_obs.txt")).Replace("-2", "-11") &
                          "<ANIINI>" & vbCrLf & "2000" & vbCrLf & "</ANIINI>" & vbCrLf & "<MESINI>" & vbCrLf & "10" & vbCrLf & "</MESINI>" & vbCrLf &
                          "<ANIFIN>" & vbCrLf & "2002" & vbCrLf & "</ANIFIN>" & vbCrLf & "<MESFIN>" & vbCrLf & "9" & vbCrLf & "</MESFIN>" & vbCrLf)
        Dim lector As New ControlDatosLib
        lector.RutaArchivResult(0) = Path.Combine(Datos, "A_mensual.txt")
        Using dialogos As New Dialogos()
            lector.RutaArchivResult(1) = observado
        End Using
        ' The file is deleted before the asserts, so its values must already be held in memory.
        File.Delete(observado)

        Assert.True(lector.LecturaCorrecta)
        Assert.Equal("10.391", lector(3)(0))
        ' The 24th point lands on September 2002, the month and year that MESFIN and ANIFIN give.
        Assert.Equal(New Date(2002, 9, 1), CType(lector.DameLeyendaX(3), Date())(23))
    End Sub

    <Fact>
    Public Sub LeeLaTablaDeValoresEnLaCarpetaDelResultado()
        ' SERIESTABLA names B_valores.txt, beside the result file and not in the working folder.
        Dim lector As New ControlDatosLib
        lector.RutaArchivResult(0) = Path.Combine(Datos, "B_diaria.txt")

        Assert.True(lector.LecturaCorrecta)
        ' The daily file gives sixty values, and the second series is read from the table file.
        Assert.Equal(60, lector(0).Length)
        Assert.Equal("3.95", lector(1)(59))
    End Sub

End Class
