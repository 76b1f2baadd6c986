''' <summary>
''' A small basin-model database as E2S and EvalHid read it: a copy of bdDALVOLOR.0 (the results
''' tables of the export) with the tables Escenario, Aportacion, TAuxEscElem, TauxArchivos and
''' TAuxMensualHistor, holding the rows given. EvalHid.Tests compiles this file too.
''' </summary>
Friend Module ModeloAQT

    Friend Function CreaModeloAQT(ByVal ruta As String, ParamArray filas() As String) As GestorDeDatos.EditorBDA
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "bdDALVOLOR.0"), ruta)
        Dim aqt As New GestorDeDatos.EditorBDA(ruta, 1)
        aqt.AbrirBDA()
        For Each sql As String In {"CREATE TABLE Escenario (CodEscenario INT, NomEscenario TEXT, PathEscenario TEXT, ArchAport TEXT)",
                                   "CREATE TABLE Aportacion (CodEscenario INT, CodElemento INT, FuenteDatos INT)",
                                   "CREATE TABLE TAuxEscElem (CodEscenario INT, CodElemento INT, NomElem TEXT, CodTipoElem INT, NumUser INT, NudoDestino INT)",
                                   "CREATE TABLE TauxArchivos (CodEscenario INT, CodDato INT, TipoDato INT, Columna INT)",
                                   "CREATE TABLE TAuxMensualHistor (CodEscenario INT, CodElemento INT, Annio INT, Mes INT, Valor DOUBLE, TipoDato INT)"}.Concat(filas)
            Assert.True(aqt.InserSQL2(sql))
        Next
        aqt.CerrarBDA()
        Return aqt
    End Function

End Module
