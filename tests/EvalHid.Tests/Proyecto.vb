''' <summary>
''' A project made as a user makes one: a copy of the shipped EvalHid.mdb in its own folder, with
''' its precipitation and ETP series files named in APO_ARCHIVOS_SIMULACION rows 3 and 4.
''' </summary>
Friend Module Proyecto

    Friend Const Precipitacion As String =
        "<NUMEROSERIES>" & vbCrLf & "2" & vbCrLf &
        "<TITULOS>" & vbCrLf & """Mes"" ""Anyo"" ""Estacion A"" ""Estacion B""" & vbCrLf &
        "<CONFIGTABLA>" & vbCrLf & "4" & vbCrLf &
        "<SERIES>" & vbCrLf &
        "10  1940  12.5  3.1" & vbCrLf &
        "11" & vbTab & "1940" & vbTab & "20.0" & vbTab & "4.2" & vbCrLf &
        "12  1940  31.0  5.0"

    ''' <summary>Makes the project and returns the path of its database.</summary>
    Friend Function Crear() As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        Dim rutaBD As String = Path.Combine(carpeta, "Cuenca.mdb")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EvalHid.mdb"), rutaBD)
        File.WriteAllText(Path.Combine(carpeta, "Precipitacion.txt"), Precipitacion)
        File.WriteAllText(Path.Combine(carpeta, "ETP.txt"), Precipitacion.Replace("Estacion", "ETP"))

        Dim bda As New GestorDeDatos.EditorBDA(rutaBD, 1)
        bda.AbrirBDA()
        Dim dts As DataSet = bda.dtsetConsultaBD("SELECT * FROM APO_ARCHIVOS_SIMULACION ORDER BY CodArchivo", "APO_ARCHIVOS_SIMULACION")
        dts.Tables(0).Rows(3)("RUTA") = "Precipitacion.txt"
        dts.Tables(0).Rows(4)("RUTA") = "ETP.txt"
        bda.dtsetUpdateBD("SELECT * FROM APO_ARCHIVOS_SIMULACION", "APO_ARCHIVOS_SIMULACION", dts)
        bda.CerrarBDA()
        Return rutaBD
    End Function

    ''' <summary>Shows Form1 as the program starts it, then opens the project.</summary>
    Friend Function Abrir(rutaBD As String) As Form1
        Dim f As New Form1
        f.Show()
        f.rutaBD = rutaBD
        f.AbrirProyecto()
        Return f
    End Function

    ''' <summary>Adds sub-basins in the grid's table and saves them as the grid does.</summary>
    Friend Sub AnyadirSubcuencas(f As Form1, ParamArray nombres() As String)
        For Each nombre As String In nombres
            f.Dt_NomCuencas.Rows.Add().Item("NomElem") = nombre
        Next
        f.GuardaCuencas()
    End Sub

    ''' <summary>Selects a row and presses Delete on the grid, as a user deletes it.</summary>
    Friend Sub Suprime(grid As DataGridView, fila As Integer)
        grid.Rows(fila).Selected = True
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(Keys.Delete)})
    End Sub

End Module
