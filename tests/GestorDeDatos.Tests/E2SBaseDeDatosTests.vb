Partial Public Class E2STests

    <Fact>
    Public Sub Sustitucion2ReescribeLasFilasDelEscenario()
        Dim config As String = Path.Combine(carpeta, "E2S.config")
        ' Turns SUSTITUCION from 1 into 2; this mode is checked through the rows of the model
        ' database rather than through aport.txt.
        File.WriteAllText(config, File.ReadAllText(config).Replace("<SUSTITUCION>" & vbCrLf & "1", "<SUSTITUCION>" & vbCrLf & "2"))
        ' A small basin-model database: scenario 1 has inflow elements 20, 21 and 22 (TipoDato 202),
        ' with old records from September 1980 to January 1981; scenario 2 has one record.
        Dim aqt As EditorBDA = CreaModeloAQT(Path.Combine(carpeta, "aqt.mdb"),
                                             "INSERT INTO Escenario VALUES (1, 'Base', '.', 'aport.txt')",
                                             "INSERT INTO Aportacion VALUES (1, 20, 2)",
                                             "INSERT INTO TAuxEscElem VALUES (1, 20, 'A', 20, 1, 0), (1, 21, 'B', 20, 2, 0), (1, 22, 'C', 20, 3, 0)",
                                             "INSERT INTO TauxArchivos VALUES (1, 20, 202, 1), (1, 21, 202, 2), (1, 22, 202, 3)",
                                             "INSERT INTO TAuxMensualHistor VALUES (1, 20, 1980, 9, 5, 202), (1, 20, 1980, 10, 0, 202), (1, 21, 1980, 11, 0, 202), (1, 22, 1981, 1, 0, 202), (2, 20, 1980, 10, 0, 202)")

        ' "Fin: " in the log marks a run that reached its end.
        Assert.Contains("Fin: ", EjecutaE2S())

        ' Pairs 1-2 and 3-1 of inflows and 2-3 of infiltrations: elements 20, 21 and 22 get inflow
        ' series 3 and 1 and infiltration series 2 for October 1980 to January 1981; the rest stays.
        Dim filas As DataTable = aqt.dtConsultaBD("SELECT CodEscenario, CodElemento, Valor FROM TAuxMensualHistor ORDER BY CodEscenario, CodElemento, Annio, Mes")
        ' In order: scenario 1 element 20 keeps 5 for September 1980 and then takes 3.1 to 3.4,
        ' element 21 takes 1.1 to 1.4, element 22 takes 8.1 to 8.4, and scenario 2's single row
        ' stays 0.
        Assert.Equal({5, 3.1, 3.2, 3.3, 3.4, 1.1, 1.2, 1.3, 1.4, 8.1, 8.2, 8.3, 8.4, 0}, filas.Rows.Cast(Of DataRow).Select(Function(fila) CDbl(fila("Valor"))))
        ' Element 22 had one old record and ends with four, so missing months are added and not
        ' only existing rows updated.
        Assert.Equal(4, filas.Select("CodEscenario = 1 AND CodElemento = 22").Length)
    End Sub

    <Fact>
    Public Sub Sustitucion2SinTablaAportacionLoAnota()
        Dim config As String = Path.Combine(carpeta, "E2S.config")
        File.WriteAllText(config, File.ReadAllText(config).Replace("<SUSTITUCION>" & vbCrLf & "1", "<SUSTITUCION>" & vbCrLf & "2"))
        ' With Aportacion dropped, the database is refused and the run stops before its "Fin: "
        ' line.
        CreaModeloAQT(Path.Combine(carpeta, "aqt.mdb"), "DROP TABLE Aportacion")

        Dim log As String = EjecutaE2S()

        Assert.Contains("La base de datos que has intentado abrir es incorrecta.", log)
        Assert.DoesNotContain("Fin: ", log)
    End Sub

End Class
