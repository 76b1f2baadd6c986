Option Explicit On
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes E2S.config in rutadirectorio. It returns False when the Aquatool path is empty or
    ''' missing, when the scenario choice is cancelled, when the database cannot be opened, or when
    ''' writing fails.
    ''' </summary>
    Public Function WriteArchE2S() As Boolean
        'Carga los archivos de configuracion de E2S
        mcBDA.AbrirBDA()
        Dim Resultado As DataTable = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9) AND ((APO_ARCHIVOS_SIMULACION.ETIQUETA) = 'RUTA_BD_AQUATOOL')) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        mcBDA.CerrarBDA()
        ' At least one RUTA_BD_AQUATOOL row must exist for model 9. This read is outside any Try.
        Dim rutaBDAQT As String = Resultado.Rows(0)("RUTA").ToString

        If rutaBDAQT <> "" Then
            Try
                ' An empty or non-numeric EXTRA gives 0, and 0 makes the user pick a scenario
                ' below.
                Escenario = Resultado.Rows(0)("EXTRA").ToString
            Catch ex As Exception
                Escenario = 0
            End Try

            If System.IO.File.Exists(rutaBDAQT) Then

                ' The Aquatool database object is created only once. Later calls reuse it and skip
                ' the scenario selection, unless that selection was cancelled.
                If mcBDA2 Is Nothing Then
                    Try
                        mcBDA2 = New EditorBDA(rutaBDAQT, Escenario)

                        If Escenario = 0 Then


                            mcBDA2.AbrirBDA()
                            'Lista de escenarios 
                            Dim dtEscenarios As DataTable = mcBDA2.dtConsultaBD("select NomEscenario, CodEscenario from Escenario", False)
                            mcBDA2.CerrarBDA()
                            If dtEscenarios.Rows.Count > 0 Then
                                'Se selecciona el escenario de trabajo
                                If dtEscenarios.Rows.Count > 1 Then
                                    'LLena el formulario antes de mostrarlo
                                    FormEscenario.CB_Escenario.Items.Clear()
                                    For Each fila As DataRow In dtEscenarios.Rows
                                        FormEscenario.CB_Escenario.Items.Add(fila(0).ToString)
                                    Next

                                    FormEscenario.ShowDialog()

                                    ' Verifica si se cancelo la seleccion de escenario
                                    If FormEscenario.NoEscenario = True Then
                                        ' The flag lets the caller stop loading after the user
                                        ' cancels; the object is dropped so the next call asks
                                        ' again.
                                        NoCargar = True
                                        mcBDA2 = Nothing
                                        Return False
                                    End If
                                    'Asigna escenario seleccionado
                                    Escenario = dtEscenarios.Rows(FormEscenario.IndEscenario).Item(1)
                                Else
                                    Escenario = dtEscenarios.Rows(0).Item(1)
                                End If
                                mcBDA2.EscenarioProy = Escenario
                                'Actualiza escenario de trabajo 
                                mcBDA.AbrirBDA()
                                ' The chosen scenario is stored in EXTRA of CodArchivo 10 for
                                ' model 9. When that is the RUTA_BD_AQUATOOL row read above, later
                                ' runs find a non-zero scenario and skip the prompt.
                                mcBDA.InserSQL2("UPDATE APO_ARCHIVOS_SIMULACION SET APO_ARCHIVOS_SIMULACION.EXTRA = " & Escenario & " WHERE (((APO_ARCHIVOS_SIMULACION.CodArchivo)=" & 10 & ") AND ((APO_ARCHIVOS_SIMULACION.CodModelo)=9));")
                                mcBDA.CerrarBDA()
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(My.Resources.errorBDAquaTool, vbOKOnly, My.Resources.atencion)
                        Return False
                    End Try
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

        'Carga los archivos de salida de E2S
        Dim configFile As String = rutadirectorio & "\E2S.config"
        Dim CadRuta As String

        Try
            ' False overwrites any previous E2S.config. Encoding.Default writes in the system ANSI
            ' code page. E2S splits the values on CR LF, whatever the system's line end.
            Using wrt As New System.IO.StreamWriter(configFile, False, System.Text.Encoding.Default)
                wrt.NewLine = vbCrLf
                wrt.WriteLine("<ARCHIVOCONFIGE2S>")

                'Escribe ruta de la base de datos de Aquatool 
                wrt.WriteLine("<BDAQT>")
                ' Every path in this file is written between single quotes.
                wrt.WriteLine("'" & rutaBDAQT & "'")
                wrt.WriteLine("</BDAQT>")

                'Escenario de Trabajo
                wrt.WriteLine("<ESCENARIO>")
                wrt.WriteLine(Escenario)
                wrt.WriteLine("</ESCENARIO>")

                ' Datos de Aportaciones al embalse del SIMGES
                wrt.WriteLine("<ARCHIVOAPORTSIMGES>")
                mcBDA2.AbrirBDA()
                ' The path is built as the database folder, then PathEscenario with backslashes
                ' trimmed at both ends, then ArchAport. For example, "C:\d\a.mdb" with "\Esc1\"
                ' and "ap.txt" gives 'C:\d\Esc1\ap.txt'.
                CadRuta = "'" & System.IO.Path.GetDirectoryName(rutaBDAQT) & "\" & mcBDA2.sConsultaBD("select PathEscenario from Escenario where CodEscenario=" & Escenario, False).Trim("\") & "\" & mcBDA2.sConsultaBD("select ArchAport from Escenario where CodEscenario=" & Escenario, False) & "'"
                wrt.WriteLine(CadRuta)
                mcBDA2.CerrarBDA()
                wrt.WriteLine("</ARCHIVOAPORTSIMGES>")

                'Archivo de Aportaciones EvalHid
                wrt.WriteLine("<ARCHIVOAPORTACIONESEVALHID>")
                mcBDA.AbrirBDA()
                Resultado = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9) AND ((APO_ARCHIVOS_SIMULACION.ETIQUETA) = 'RUTA_ESCENARIO')) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                Dim RutaEscenario As String = Resultado.Rows(0)("RUTA").ToString
                Resultado = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9) AND ((APO_ARCHIVOS_SIMULACION.ETIQUETA) = 'ARCHIVO_RES_APORTACIONES')) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                mcBDA.CerrarBDA()
                CadRuta = "'" & RutaEscenario & "\" & Resultado.Rows(0)("RUTA").ToString & "'"
                wrt.WriteLine(CadRuta)
                wrt.WriteLine("</ARCHIVOAPORTACIONESEVALHID>")

                'Archivo de Infiltraciones EvalHid
                wrt.WriteLine("<ARCHIVOESCORRRENTIASUBTEVALHID>")
                mcBDA.AbrirBDA()
                Resultado = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9) AND ((APO_ARCHIVOS_SIMULACION.ETIQUETA) = 'ARCHIVO_RES_INFILTRACIONES')) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                mcBDA.CerrarBDA()
                CadRuta = "'" & RutaEscenario & "\" & Resultado.Rows(0)("RUTA").ToString & "'"
                wrt.WriteLine(CadRuta)
                wrt.WriteLine("</ARCHIVOESCORRRENTIASUBTEVALHID>")

                'Leer si el usuario requiere enlazar los elementos asosciados o sustituir datos de aportaciones e infiltraciones
                wrt.WriteLine("<SUSTITUCION>")
                mcBDA.AbrirBDA()
                Resultado = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                mcBDA.CerrarBDA()

                Try
                    ' The substitution mode is read by position: the twelfth model 9 row ordered
                    ' by CodArchivo. If that row is missing, or its EXTRA is not numeric, the mode
                    ' falls back to 0.
                    configE2S = Resultado.Rows(11)("EXTRA").ToString
                Catch ex As Exception
                    configE2S = 0
                End Try
                wrt.WriteLine(configE2S)
                wrt.WriteLine("</SUSTITUCION>")

                ' Sustitucion de datos de aportaciones
                wrt.WriteLine("<SUSTITUCIONAPORTACIONES>")

                'Lee todos los puntos de desague que se asocian al aquatool
                mcBDA.AbrirBDA()
                Resultado = mcBDA.dtConsultaBD("SELECT DISTINCTROW APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE INNER JOIN APO_CUENCAS ON APO_PUNTOS_DESAGUE.Cod_puntos_desague = APO_CUENCAS.COD_DESAGUE_SUP WHERE (((APO_PUNTOS_DESAGUE.COD_AQUATOOL) Is Not Null));", False)
                mcBDA.CerrarBDA()

                'Lee la base de datos aquatool en el identificador que existan con 20 pude provocar problemas
                mcBDA2.AbrirBDA()
                Dim dtNodos As DataTable = mcBDA2.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM(TAuxEscElem) WHERE (((TAuxEscElem.CodTipoElem)=20) AND (TAuxEscElem.CodEscenario=" & Escenario & "));", False)
                mcBDA2.CerrarBDA()

                Dim codNodosAq As New List(Of Integer)
                For Each filas As DataRow In dtNodos.Rows
                    codNodosAq.Add(filas("CodElemento"))
                Next

                ' Links whose COD_AQUATOOL is no longer a type 20 element of this scenario are set
                ' to Null in the database itself. This happens while the config file is being
                ' written.
                For Each filas As DataRow In Resultado.Rows
                    If codNodosAq.Contains(filas("COD_AQUATOOL")) Then

                    Else
                        'elimina asociacion de punto con la derivacion del Aquatool
                        mcBDA.AbrirBDA()
                        mcBDA.InserSQL2("UPDATE APO_PUNTOS_DESAGUE SET APO_PUNTOS_DESAGUE.COD_AQUATOOL = Null WHERE (((APO_PUNTOS_DESAGUE.Cod_puntos_desague)=" & filas("Cod_puntos_desague") & "));")
                        mcBDA.CerrarBDA()
                    End If

                Next

                'Lee nuevamente todos los puntos de desague que se asocian al aquatool depuradas
                mcBDA.AbrirBDA()
                ' It is read again so that numPuntos and codigoEvalhid only hold the links that
                ' survived the purge above.
                Resultado = mcBDA.dtConsultaBD("SELECT DISTINCTROW APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE INNER JOIN APO_CUENCAS ON APO_PUNTOS_DESAGUE.Cod_puntos_desague = APO_CUENCAS.COD_DESAGUE_SUP WHERE (((APO_PUNTOS_DESAGUE.COD_AQUATOOL) Is Not Null));", False)
                mcBDA.CerrarBDA()


                Dim numPuntos As Integer = Resultado.Rows.Count
                ' When numPuntos is 0 this declares an empty array, and the loop below does not
                ' run.
                Dim codigoEvalhid(numPuntos - 1) As Integer

                For i As Integer = 0 To numPuntos - 1
                    codigoEvalhid(i) = Resultado.Rows(i)("COD_AQUATOOL")
                Next

                mcBDA2.AbrirBDA()
                Dim dtAportacion As DataTable = mcBDA2.dtConsultaBD("SELECT Aportacion.FuenteDatos FROM Aportacion WHERE (((Aportacion.CodEscenario)=" & Escenario & "));", False)
                mcBDA2.CerrarBDA()

                ' When the scenario has no Aportacion rows, the section is left empty, with
                ' neither the count nor the pairs. FuenteDatos is taken from the first row only.
                If dtAportacion.Rows.Count <> 0 Then

                    Dim pares As New List(Of String)
                    Dim FuenteDatos As Integer = dtAportacion.Rows(0)("FuenteDatos")
                    'En este momento en las tablas de Aportaciones miradas no se tiene la base de datos
                    mcBDA2.AbrirBDA()
                    mcBDA.AbrirBDA()
                    ' The whole table is read without a filter, so positions count every outflow
                    ' point in the order returned.
                    Resultado = mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE;", False) ' Se aumento solo para que no volviera a repetir (28/11/2014)
                    dtAportacion = mcBDA2.dtConsultaBD("SELECT TAuxEscElem.CodEscenario, TAuxEscElem.CodElemento, TAuxEscElem.NomElem, TauxArchivos.TipoDato, TauxArchivos.Columna FROM TauxArchivos INNER JOIN TAuxEscElem ON (TauxArchivos.CodEscenario = TAuxEscElem.CodEscenario) AND (TauxArchivos.CodDato = TAuxEscElem.CodElemento) WHERE (((TAuxEscElem.CodEscenario)=" & Escenario & ") AND ((TauxArchivos.TipoDato)=202));", False)
                    mcBDA2.CerrarBDA()
                    mcBDA.CerrarBDA()

                    Dim indiceRes As Integer
                    Dim indiceEvalhid As Integer

                    For i As Integer = 0 To numPuntos - 1 ' Se coloca para cada punto de la Aquatool
                        indiceEvalhid = 0
                        For ii As Integer = 0 To Resultado.Rows.Count - 1 ' Se recorren los puntos de desague
                            If Resultado.Rows(ii)("COD_AQUATOOL").GetType <> GetType(DBNull) Then
                                If Resultado.Rows(ii)("COD_AQUATOOL").ToString = codigoEvalhid(i) Then
                                    ' indiceRes is the 1-based position of the matching row in the
                                    ' full, unfiltered APO_PUNTOS_DESAGUE table read above, not in
                                    ' the filtered list. For example, a match in the third row
                                    ' writes 3. Rows with a null COD_AQUATOOL are skipped before
                                    ' the comparison.
                                    indiceRes = ii + 1 ' Se suma uno porque durante el conteo solo se analiza donde es igual a 1
                                    Exit For
                                End If
                            End If
                        Next
                        For ii As Integer = 0 To dtAportacion.Rows.Count - 1 ' Se recorren los puntos de desague
                            If dtAportacion.Rows(ii)("CodElemento").ToString = codigoEvalhid(i) Then
                                ' indiceEvalhid is the 1-based position among the TipoDato 202
                                ' rows of the scenario. With FuenteDatos 3 it is turned back into
                                ' a row to read Columna. With FuenteDatos 2 it is written as it
                                ' is.
                                indiceEvalhid = ii + 1 ' Se suma uno porque durante el conteo solo se analiza donde es igual a 1
                                Exit For
                            End If
                        Next
                        ' Each pair joins the EvalHid position with the Aquatool reference,
                        ' separated by a tab. FuenteDatos 3 writes the Columna of the matched
                        ' element, and FuenteDatos 2 writes its 1-based position. A point with no
                        ' TipoDato 202 element gets no pair, and the count line counts the pairs.
                        If indiceEvalhid = 0 Then Continue For
                        If FuenteDatos = 3 Then
                            pares.Add(indiceRes & vbTab & dtAportacion.Rows(indiceEvalhid - 1)("Columna"))
                        ElseIf FuenteDatos = 2 Then
                            pares.Add(indiceRes & vbTab & indiceEvalhid)
                        End If

                    Next
                    wrt.WriteLine(pares.Count)
                    For Each par As String In pares
                        wrt.WriteLine(par)
                    Next
                End If

                wrt.WriteLine("</SUSTITUCIONAPORTACIONES>")

                'Sustitucion de datos de infiltraciones
                wrt.WriteLine("<SUSTITUCIONINFILTRACIONES>")

                'Lee todos los puntos de infiltracion que se asocian al aquatool
                mcBDA.AbrirBDA()
                Resultado = mcBDA.dtConsultaBD("SELECT DISTINCTROW APO_ACUIFEROS.COD_AQUATOOL FROM APO_ACUIFEROS INNER JOIN APO_CUENCAS ON APO_ACUIFEROS.cod_acuifero = APO_CUENCAS.COD_ACUIF_DESAGUE WHERE (((APO_ACUIFEROS.COD_AQUATOOL) Is Not Null));", False)
                mcBDA.CerrarBDA()

                Dim numAcuiferos As Integer = Resultado.Rows.Count
                Dim codigoEvalhid2(numAcuiferos - 1) As Integer

                For i As Integer = 0 To numAcuiferos - 1
                    codigoEvalhid2(i) = Resultado.Rows(i)("COD_AQUATOOL")
                Next

                mcBDA2.AbrirBDA()
                dtAportacion = mcBDA2.dtConsultaBD("SELECT Aportacion.FuenteDatos FROM Aportacion WHERE (((Aportacion.CodEscenario)=" & Escenario & "));", False)
                mcBDA2.CerrarBDA()


                If dtAportacion.Rows.Count <> 0 Then

                    Dim pares As New List(Of String)
                    Dim FuenteDatos As Integer = dtAportacion.Rows(0)("FuenteDatos")
                    'En este momento en las tablas de Aportaciones miradas no se tiene la base de datos
                    mcBDA2.AbrirBDA()
                    mcBDA.AbrirBDA()
                    ' The whole aquifer table is read, so indiceRes counts positions across every
                    ' aquifer row.
                    Resultado = mcBDA.dtConsultaBD("SELECT APO_ACUIFEROS.* FROM APO_ACUIFEROS;", False) 'Se aumento solo para que no repetia (28/11/2014) 
                    ' Aquifers are matched against the same TipoDato 202 element list used for the
                    ' outflow points.
                    dtAportacion = mcBDA2.dtConsultaBD("SELECT TAuxEscElem.CodEscenario, TAuxEscElem.CodElemento, TAuxEscElem.NomElem, TauxArchivos.TipoDato, TauxArchivos.Columna FROM TauxArchivos INNER JOIN TAuxEscElem ON (TauxArchivos.CodEscenario = TAuxEscElem.CodEscenario) AND (TauxArchivos.CodDato = TAuxEscElem.CodElemento) WHERE (((TAuxEscElem.CodEscenario)=" & Escenario & ") AND ((TauxArchivos.TipoDato)=202));", False)
                    mcBDA2.CerrarBDA()
                    mcBDA.CerrarBDA()

                    Dim indiceRes As Integer
                    Dim indiceEvalhid As Integer

                    For i As Integer = 0 To numAcuiferos - 1 ' Se coloca para cada punto de la Aquatool
                        indiceEvalhid = 0
                        For ii As Integer = 0 To Resultado.Rows.Count - 1 ' Se recorren los puntos de desague
                            If Resultado.Rows(ii)("COD_AQUATOOL").GetType <> GetType(DBNull) Then
                                If Resultado.Rows(ii)("COD_AQUATOOL").ToString = codigoEvalhid2(i) Then
                                    indiceRes = ii + 1 ' Se suma uno porque durante el conteo solo se analiza donde es igual a 1
                                    Exit For
                                End If
                            End If

                        Next
                        For ii As Integer = 0 To dtAportacion.Rows.Count - 1 ' Se recorren los puntos de desague
                            If dtAportacion.Rows(ii)("CodElemento").ToString = codigoEvalhid2(i) Then
                                indiceEvalhid = ii + 1 ' Se suma uno porque durante el conteo solo se analiza donde es igual a 1
                                Exit For
                            End If
                        Next
                        If indiceEvalhid = 0 Then Continue For
                        If FuenteDatos = 3 Then
                            pares.Add(indiceRes & vbTab & dtAportacion.Rows(indiceEvalhid - 1)("Columna"))
                        ElseIf FuenteDatos = 2 Then
                            pares.Add(indiceRes & vbTab & indiceEvalhid)
                        End If

                    Next
                    wrt.WriteLine(pares.Count)
                    For Each par As String In pares
                        wrt.WriteLine(par)
                    Next
                End If

                wrt.WriteLine("</SUSTITUCIONINFILTRACIONES>")

                wrt.WriteLine("</ARCHIVOCONFIGE2S>")
                wrt.Close()
            End Using

        Catch ex As Exception
            ' Any failure while writing returns False; EscribeModelo then deletes the partly written
            ' file.
            Return False
        End Try

        Return True
    End Function

    Public Sub CargaCB_Resultados()

        'Definimos el tamaño del vector 
        CB_Resultados.Items.Clear()
        Dim archivos(My.Computer.FileSystem.GetFiles(rutadirectorio).Count - 1) As String
        Dim Contador As Integer = 0
        'Paso --> Llenamos el combo 
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(rutadirectorio)
            archivos(Contador) = foundFile
            Contador += 1
        Next

        Dim ArchSali As DataTable

        ' busco los archivos de salida
        mcBDA.AbrirBDA()
        ArchSali = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.CodModelo, APO_ARCHIVOS_SIMULACION.CodArchivo, APO_ARCHIVOS_SIMULACION.RUTA FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        mcBDA.CerrarBDA()

        'Determina el tipo de resultado 
        Dim NomArchRes1 As String = ArchSali.Rows(6)("RUTA").ToString
        Dim NomArchRes2 As String = ArchSali.Rows(7)("RUTA").ToString
        Dim NomArchRes3 As String = ArchSali.Rows(8)("RUTA").ToString

        ' GetFiles returns full paths joined with the system's separator, so they are built the
        ' same way.
        Dim ArchRes1 As String = IO.Path.Combine(rutadirectorio, ArchSali.Rows(6)("RUTA").ToString)
        Dim ArchRes2 As String = IO.Path.Combine(rutadirectorio, ArchSali.Rows(7)("RUTA").ToString)
        Dim ArchRes3 As String = IO.Path.Combine(rutadirectorio, ArchSali.Rows(8)("RUTA").ToString)

        For i As Integer = 0 To archivos.Count - 1
            ' Each file found adds at most one entry. The combo order follows the directory
            ' listing.
            If archivos(i) = ArchRes1 Then
                CB_Resultados.Items.Add(NomArchRes1)
            ElseIf archivos(i) = ArchRes2 Then
                CB_Resultados.Items.Add(NomArchRes2)
            ElseIf archivos(i) = ArchRes3 Then
                CB_Resultados.Items.Add(NomArchRes3)
            End If
        Next

        ' The label and combo are only shown when a result file exists. Nothing here hides them
        ' again.
        If CB_Resultados.Items.Count > 0 Then
            LB_Result.Visible = True
            CB_Resultados.Visible = True
        End If

    End Sub

#Region "Carga el grafico de los resultado del SIMGES"

    Private Sub CB_Resultados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Resultados.SelectedIndexChanged

        ' SelectedIndex becomes -1 when the items are cleared, and there is nothing to plot then.
        If CB_Resultados.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim narch As String
        Dim narch2 As String
        Dim respuesta As MsgBoxResult 'Pregunta si carga archivo con valores observados
        ' Leyendo del Combo Box la selección del archivo de resultados
        narch = rutadirectorio & "\" & CB_Resultados.SelectedItem.ToString
        ' This stays empty when the user declines or cancels, and eGraf then gets an empty
        ' ARCHIVO2.
        narch2 = ""
        If My.Computer.FileSystem.FileExists(narch) = False Then
            MsgBox(My.Resources.NoArchResult, vbOKOnly, My.Resources.atencion)
            Exit Sub
        Else
            respuesta = MsgBox(My.Resources.CargarObservados, MsgBoxStyle.YesNo, My.Resources.NomObservaddos)
            If respuesta = vbYes Then
                Dim ofd As New OpenFileDialog()

                ' Pregunta si quiere cargar archivo de Valores Observados
                ofd.Title = My.Resources.SelecArcObs
                If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    narch2 = ofd.FileName()
                End If
                ofd = Nothing
            End If

            ' Inicia el ploteo del gráfico
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\eGraf.exe") = True Then
                ' The tagged argument carries the model code 9 and both paths as they are. Shell
                ' starts eGraf and returns without waiting for it.
                Shell("""" & IO.Path.Combine(Application.StartupPath, "eGraf.exe") & """ <egraf><CODIGOPROGRAMA>9</CODIGOPROGRAMA><ARCHIVO>" & narch & "</ARCHIVO><ARCHIVO2>" & narch2 & "</ARCHIVO2></egraf>", AppWinStyle.NormalFocus)
            Else
                MsgBox(My.Resources.NoCharter, vbOKOnly, My.Resources.atencion)
            End If
        End If

    End Sub

#End Region

End Class
