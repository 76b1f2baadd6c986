' Checks a scenario's settings before a run, writes the model files, and reads the calculation log
' afterwards, all as parts of Form1 that share its fields. CompruebaFechas, CompruebaColumnas,
' CompruebaTempNieve and CompruebaPrecETP each overwrite the shared FaltanDatos flag, so a caller
' must read it right after the check it cares about. The database checks open the connection
' through mcBDA, query APO_CUENCAS joined with TAuxEscElem, and close it before building their
' messages. Checks that join TAuxEscElem see whatever ActualizaTablaCuencas last wrote there.
Imports System.IO
Imports System.Text


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub ActualizaTablaCuencas()

        ' Passes mcBDA.ActualizaTabla the statement that empties TAuxEscElem and the INSERT prefix
        ' for refilling it from Dt_NomCuencas, keyed on CodElemento. A False result only shows a
        ' message, and the deletes below still run against whatever the table then holds.
        If mcBDA.ActualizaTabla(Dt_NomCuencas, "Delete TAuxEscElem.* FROM TAuxEscElem;", "CodElemento", _
                       "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem,  NomElem, NumUser) VALUES (", _
                                SCampos_NomCuencas) = False Then
            MsgBox(My.Resources.ActualizaTabla)
        End If

        mcBDA.AbrirBDA()
        ' Each LEFT JOIN … IS NULL delete removes rows whose CODIGO_CUENCA no longer appears in
        ' TAuxEscElem. APO_CUENCAS, APO_PARAMETROS and APO_VAR_ESTADO therefore keep only
        ' sub-basins in the current list, which is why these deletes must follow the rewrite
        ' above.
        mcBDA.InserSQL("DELETE APO_CUENCAS.*, TAuxEscElem.CodElemento FROM APO_CUENCAS LEFT JOIN  TAuxEscElem ON APO_CUENCAS.[CODIGO_CUENCA] = TAuxEscElem.[CodElemento] WHERE (((TAuxEscElem.CodElemento) Is Null));")
        mcBDA.CerrarBDA()
        mcBDA.AbrirBDA()
        mcBDA.InserSQL("DELETE APO_PARAMETROS.*, TAuxEscElem.CodElemento FROM APO_PARAMETROS LEFT JOIN  TAuxEscElem ON APO_PARAMETROS.[CODIGO_CUENCA] = TAuxEscElem.[CodElemento] WHERE (((TAuxEscElem.CodElemento) Is Null));")
        mcBDA.InserSQL("DELETE APO_VAR_ESTADO.*, TAuxEscElem.CodElemento FROM APO_VAR_ESTADO LEFT JOIN  TAuxEscElem ON APO_VAR_ESTADO.[CODIGO_CUENCA] = TAuxEscElem.[CodElemento] WHERE (((TAuxEscElem.CodElemento) Is Null));")
        mcBDA.CerrarBDA()

    End Sub

    Public Sub CerrarInfoCuencas()
        Try
            Try
                ' Commits any cell still being edited so that GuardaTodo saves the typed value,
                ' and ignores errors. If the DG_Param commit throws, DG_VE is not committed.
                InfoCuencas.DG_Param.CommitEdit(DataGridViewDataErrorContexts.Commit)
                InfoCuencas.DG_VE.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Catch ex As Exception

            End Try
            Try
                ' The snow grids sit in their own Try, so a failure with the main grids does not
                ' skip them.
                InfoCuencas.DG_ParamNieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
                InfoCuencas.DG_VENieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Catch ex As Exception

            End Try

            InfoCuencas.GuardaTodo()
            InfoCuencas.Close()
        Catch ex As Exception
            ' With InfoCuencas closed, GuardaTodo has no sub-basin and always fails. A failed save
            ' of an open one is shown, and hayError stops the caller.
            If InfoCuencas.Visible Then
                MsgBox(ex.Message)
                InfoCuencas.hayError = True
            End If
        End Try
    End Sub


    Public Sub CompruebaFechas()

        ' Each failed check sets FaltanDatos and exits at once, so the fields after it keep their
        ' previous values. FaltanDatos becomes False only when every selection passes.
        If CB_FechIni.SelectedIndex = -1 Then
            MsgBox(My.Resources.FechaIni)
            FaltanDatos = True
            Exit Sub
        Else
            FechaIni = CB_FechIni.SelectedItem.ToString
        End If

        If CB_FechFin.SelectedIndex = -1 Then
            MsgBox(My.Resources.FechaFin)
            FaltanDatos = True
            Exit Sub
        Else
            ' The number of periods is end index + 1 - start index. For example, start index 2
            ' and end index 5 give 4.
            numPeriodos = CB_FechFin.SelectedIndex + 1
            numPeriodos = numPeriodos - CB_FechIni.SelectedIndex
        End If

        ' An end date before the start gives zero or less. For example, start index 5 and end
        ' index 2 give 2 + 1 - 5 = -2, which is rejected here.
        If numPeriodos < 1 Then
            MsgBox(My.Resources.ErrorFechas, , My.Resources.atencion)
            FaltanDatos = True
            Exit Sub
        End If

        If CB_Acumulados.SelectedIndex = -1 Then
            MsgBox(My.Resources.Acumula)
            FaltanDatos = True
            Exit Sub
        Else
            ' Acumulados is 1-based, so the first list entry gives 1.
            Acumulados = CB_Acumulados.SelectedIndex + 1
        End If

        FaltanDatos = False

    End Sub

    Public Sub CompruebaModelosCuencas()
        Dim Tabla As Data.DataTable
        Dim listaCuencas As String

        mcBDA.AbrirBDA()
        ' Lists only sub-basins in TAuxEscElem that have no model type. This check warns but
        ' leaves FaltanDatos unchanged.
        Tabla = mcBDA.dtConsultaBD("SELECT APO_CUENCAS.*, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento " _
                                 & "WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA) Is Null));", False)
        mcBDA.CerrarBDA()

        If Tabla.Rows.Count <> 0 Then

            listaCuencas = ""
            For Each row As DataRow In Tabla.Rows
                listaCuencas = listaCuencas & row("NomElem") & vbCrLf
            Next
            MsgBox(My.Resources.CuencSinModelo & vbCrLf & listaCuencas)
        End If
    End Sub

    Public Sub CompruebaColumnas()

        Dim ColumP As Integer = ColumPrecip.Length
        Dim ColumE As Integer = ColumETP.Length
        Dim ColumT As Integer
        Dim Tabla As Data.DataTable
        Dim listaPrecip As String
        Dim listaETP As String
        Dim listaTemp As String
        Try
            ' If ColumTemp is unset, reading Length throws and the count is taken as 0. Any
            ' sub-basin with a temperature column above 0 is then reported.
            ColumT = ColumTemp.Length
        Catch ex As Exception
            ColumT = 0
        End Try

        FaltanDatos = False

        mcBDA.AbrirBDA()
        Tabla = mcBDA.dtConsultaBD("SELECT APO_CUENCAS.* , TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento;", False)
        mcBDA.CerrarBDA()

        If Tabla.Rows.Count <> 0 Then

            listaPrecip = ""
            listaETP = ""
            listaTemp = ""
            For Each row As DataRow In Tabla.Rows
                ' A stored column number above the count of loaded columns is reported. For
                ' example, with 3 precipitation columns, COL_PRECIP 4 lists the sub-basin and 3
                ' does not.
                If row("COL_PRECIP") > ColumP Then
                    listaPrecip = listaPrecip & row("NomElem") & vbCrLf
                End If
                If row("COL_EVAPO") > ColumE Then
                    listaETP = listaETP & row("NomElem") & vbCrLf
                End If
                If row("COL_TEMP") > ColumT Then
                    listaTemp = listaTemp & row("NomElem") & vbCrLf
                End If
            Next
            ' The nested branches join the non-empty lists into one message, in the order
            ' precipitation, ETP, temperature. Any non-empty list sets FaltanDatos.
            If listaPrecip <> "" Then
                If listaETP <> "" Then
                    If listaTemp <> "" Then
                        MsgBox(My.Resources.ColumnasPrecip & vbCrLf & listaPrecip & vbCrLf & My.Resources.ColumnasETP & vbCrLf & listaETP & vbCrLf & My.Resources.ColumnasTemp & vbCrLf & listaTemp)
                    Else
                        MsgBox(My.Resources.ColumnasPrecip & vbCrLf & listaPrecip & vbCrLf & My.Resources.ColumnasETP & vbCrLf & listaETP)
                    End If
                Else
                    If listaTemp <> "" Then
                        MsgBox(My.Resources.ColumnasPrecip & vbCrLf & listaPrecip & vbCrLf & My.Resources.ColumnasTemp & vbCrLf & listaTemp)
                    Else
                        MsgBox(My.Resources.ColumnasPrecip & vbCrLf & listaPrecip)
                    End If
                End If
                FaltanDatos = True
            ElseIf listaETP <> "" Then
                If listaTemp <> "" Then
                    MsgBox(My.Resources.ColumnasETP & vbCrLf & listaETP & vbCrLf & My.Resources.ColumnasTemp & vbCrLf & listaTemp)
                Else
                    MsgBox(My.Resources.ColumnasETP & vbCrLf & listaETP)
                End If
                FaltanDatos = True
            ElseIf listaTemp <> "" Then
                MsgBox(My.Resources.ColumnasTemp & vbCrLf & listaTemp)
                FaltanDatos = True
            End If
        End If

    End Sub

    Public Sub CompruebaErrores()
        ' The file is opened outside the Try, so a missing Apo_errores.sal raises to the caller.
        ' This first pass only counts the lines.
        Dim reader As New StreamReader(rutadirectorio & "\Apo_errores.sal", Encoding.Default)
        Dim linea As String = ""
        Dim Lineas As Integer = 0
        Dim numLinea As Integer

        Try
            While reader.Peek <> -1
                linea = reader.ReadLine
                Lineas = Lineas + 1
            End While
        Catch ex As Exception

        End Try
        reader.Close()

        ' The second pass skips to the last counted line. numLinea stops advancing there, and
        ' after that read Peek ends the loop.
        reader = New StreamReader(rutadirectorio & "\Apo_errores.sal", Encoding.Default)

        erroresCalculo = False
        numLinea = 1
        Try
            While reader.Peek <> -1
                If numLinea = Lineas Then
                    linea = reader.ReadLine
                    ' A run counts as finished only when its last line equals this marker, decoded
                    ' with the system default encoding. Any other last line is shown, the result
                    ' controls are hidden, and erroresCalculo is set. An empty file leaves
                    ' erroresCalculo False because the loop never runs.
                    If linea <> "****Fin de simulación****" Then
                        MsgBox(My.Resources.errorCalculo & vbCrLf & "<<" & linea & ">>" & vbCrLf & vbCrLf & My.Resources.errorCalculo2, vbInformation, My.Resources.atencion)

                        CB_Resultados.Visible = False
                        LB_Result.Visible = False
                        erroresCalculo = True
                    End If

                Else
                    linea = reader.ReadLine
                    numLinea = numLinea + 1
                End If

            End While
        Catch ex As Exception

        End Try
        reader.Close()

    End Sub

    Public Sub CompruebaTempNieve()
        FaltanDatos = False

        mcBDA.AbrirBDA()
        ' A sub-basin with a snow model but temperature column 0 is listed, and any such row sets
        ' FaltanDatos.
        Dim Tabla As Data.DataTable = mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem, APO_CUENCAS.* FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento " _
                                                        & "WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)>0) AND ((APO_CUENCAS.COL_TEMP)=0));", False)

        mcBDA.CerrarBDA()

        If Tabla.Rows.Count > 0 Then
            FaltanDatos = True
            Dim listacuencas As String = ""

            For Each row As DataRow In Tabla.Rows
                listacuencas = listacuencas & row("NomElem") & vbCrLf
            Next
            MsgBox(My.Resources.SubConNieSinTemp & vbCrLf & listacuencas, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If

    End Sub

    Public Sub CompruebaPrecETP()
        FaltanDatos = False

        mcBDA.AbrirBDA()
        ' A sub-basin with a model needs both a precipitation and an ETP column, so a 0 in either
        ' lists it and sets FaltanDatos.
        Dim Tabla As Data.DataTable = mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem, APO_CUENCAS.* FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento " _
                                                         & "WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA)>0) AND (((APO_CUENCAS.COL_PRECIP)=0) OR ((APO_CUENCAS.COL_EVAPO)=0)));", False)
        mcBDA.CerrarBDA()

        If Tabla.Rows.Count > 0 Then
            FaltanDatos = True
            Dim listacuencas As String = ""

            For Each row As DataRow In Tabla.Rows
                listacuencas = listacuencas & row("NomElem") & vbCrLf
            Next
            MsgBox(My.Resources.SubSinColumnas & vbCrLf & listacuencas, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If

    End Sub

    ''' <summary>
    ''' Writes the model files in order and stops at the first writer that returns False.
    ''' When WriteArchE2S returns False, E2S.config is deleted, so E2S does not run on an old or
    ''' half-written one; True then means only the first three files were written.
    ''' </summary>
    Public Function EscribeModelo() As Boolean
        If WriteArchModelo() = False Then
            EscribeModelo = False
            Exit Function
        End If


        If WriteArchArchivos() = False Then
            EscribeModelo = False
            Exit Function
        End If

        If WriteArchConfig() = False Then
            EscribeModelo = False
            Exit Function
        End If

        If WriteArchE2S() = False Then File.Delete(rutadirectorio & "\E2S.config")

        EscribeModelo = True
    End Function

End Class
