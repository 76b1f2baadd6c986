' Manages the sub-basin grid and runs the calculation from it. The grid is bound to a table of
' TAuxEscElem rows of type 200 joined with APO_CUENCAS. GuardaCuencas writes that table back and
' then binds the grid again, and nearly every handler calls it before acting. Because of that,
' handlers capture row indexes first and select the row again afterwards. The deletion handlers
' share the fields inicioBorrado, cancelado, cuentaRows and BorradoMultiple across the per-row
' events of one deletion. BT_Calcular_Click saves and checks the data, writes the model, and runs
' APO_Dalvolor.exe and optionally E2S.exe in the work folder before loading the results.
Imports System.Data.OleDb
Imports System.IO
Imports GestorDeDatos
Imports DotSpatial.Data
Imports System.Drawing.Drawing2D
Imports DotSpatial.Symbology
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every path that disables the button gives it back its text and enables it before leaving.
    ''' The one exception is a Shell call that throws, which is not caught here.
    ''' </summary>
    Private Sub BT_Calcular_Click(sender As Object, e As EventArgs) Handles BT_Calcular.Click

        ' hayError is read right after CerrarInfoCuencas. If the flag is set, this click only
        ' clears it and calculates nothing.
        CerrarInfoCuencas()

        If InfoCuencas.hayError = True Then
            InfoCuencas.hayError = False
        Else


            BT_Calcular.Text = My.Resources.EnProceso
            BT_Calcular.Enabled = False

            ' If no cell is selected, SelectedCells(0) throws, the exception is swallowed, and row
            ' 0 is used. The index is taken before GuardaCuencas because that call binds the grid
            ' again and the selection is lost.
            Dim fil As Integer = 0
            Try
                fil = DG_Cuencas.SelectedCells(0).RowIndex
            Catch ex As Exception

            End Try


            GuardaCuencas()


            DG_Cuencas.Rows(fil).Selected = True
            ' The new-row placeholder gets the row selection but not the current cell.
            If DG_Cuencas.Rows(fil).IsNewRow = False Then
                DG_Cuencas.CurrentCell = DG_Cuencas.Rows(fil).Cells("NomElem")
            End If


            ' A disabled date group is read as missing input files.
            If GB_Fechas.Enabled = False Then
                MsgBox(My.Resources.FaltanArchivos, MsgBoxStyle.OkOnly, My.Resources.atencion)
                BT_Calcular.Text = My.Resources.Calcular
                BT_Calcular.Enabled = True
                Exit Sub
            End If

            'Revisar que la carga de aportaciones se ha realizado
            CompruebaFechas()

            ' Each Comprueba step reports through the shared FaltanDatos flag. The selected dates
            ' are stored only after CompruebaFechas has passed.
            If FaltanDatos = True Then
                BT_Calcular.Text = My.Resources.Calcular
                BT_Calcular.Enabled = True
                Exit Sub
            End If

            GuardaFechas()

            CompruebaColumnas()

            If FaltanDatos = True Then
                BT_Calcular.Text = My.Resources.Calcular
                BT_Calcular.Enabled = True
                Exit Sub
            End If

            CompruebaPrecETP()

            If FaltanDatos = True Then
                BT_Calcular.Text = My.Resources.Calcular
                BT_Calcular.Enabled = True
                Exit Sub
            End If

            CompruebaTempNieve()

            If FaltanDatos = True Then
                BT_Calcular.Text = My.Resources.Calcular
                BT_Calcular.Enabled = True
                Exit Sub
            End If

            ' The result of CompruebaModelosCuencas is not checked here. Only the query below
            ' decides which sub-basins are simulated.
            CompruebaModelosCuencas()

            mcBDA.AbrirBDA()
            ' The inner join and the Is Not Null filter keep only sub-basins that have both a grid
            ' row and a model type. If none are left, the calculation stops before any file is
            ' written.
            Dim Dt_cuencasSimular = mcBDA.dtConsultaBD("SELECT APO_CUENCAS.*, TAuxEscElem.NomElem " & _
                "FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento " & _
                "WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA) Is Not Null));", False)
            mcBDA.CerrarBDA()

            If Dt_cuencasSimular.Rows.Count = 0 Then
                MsgBox(My.Resources.NocuencasSimular)
                BT_Calcular.Text = My.Resources.Calcular
                BT_Calcular.Enabled = True
                Exit Sub
            End If
            'Seleccion de modelos (cuencas)

            Dim escrito = EscribeModelo()

            ' The calculation continues for any result of EscribeModelo other than False.
            If Not escrito = False Then
                'si se han generado aportaciones

                mcBDA.AbrirBDA()
                ' Lists the files of model code 9 in CodArchivo order. The files at positions 6 to
                ' 9 of that list are then deleted from the work folder. Each delete has its own
                ' Try, so a missing file, or a list with fewer than ten rows, does not stop the
                ' other deletes.
                Dim Dt_archSimul = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.CodModelo, APO_ARCHIVOS_SIMULACION.CodArchivo, APO_ARCHIVOS_SIMULACION.RUTA FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                mcBDA.CerrarBDA()

                Try
                    File.Delete(rutadirectorio & "\" & Dt_archSimul.Rows(6).Item("RUTA").ToString)
                Catch ex As Exception

                End Try
                Try
                    File.Delete(rutadirectorio & "\" & Dt_archSimul.Rows(8).Item("RUTA").ToString)
                Catch ex As Exception


                End Try
                Try
                    File.Delete(rutadirectorio & "\" & Dt_archSimul.Rows(7).Item("RUTA").ToString)
                Catch ex As Exception

                End Try
                Try
                    File.Delete(rutadirectorio & "\" & Dt_archSimul.Rows(9).Item("RUTA").ToString)
                Catch ex As Exception

                End Try

                'Copia del archivo Apo_Etiquetas.inp desde la carpeta de la aplicacion
                ' a la carpeta de trabajo, sobrescribiendo 
                Try
                    ' The copy overwrites the file in the work folder. If it fails, for example
                    ' because the file is missing next to the executable, the calculation stops
                    ' with NoArchNeces.
                    File.Copy(Application.StartupPath & "\Apo_etiquetas.inp", rutadirectorio & "\Apo_etiquetas.inp", True)
                Catch ex As Exception
                    MsgBox(My.Resources.NoArchNeces, MsgBoxStyle.OkOnly, My.Resources.atencion)
                    BT_Calcular.Text = My.Resources.Calcular
                    BT_Calcular.Enabled = True
                    Exit Sub
                End Try
                ' The model is run with the work folder as the current directory. Because Shell is
                ' called with Wait True, the directory is restored only after the process exits.
                Dim carpetaAnterior = Directory.GetCurrentDirectory()
                Directory.SetCurrentDirectory(rutadirectorio)
                Shell("""" & Application.StartupPath & "\APO_Dalvolor.exe" & """", vbNormalFocus, True)
                Directory.SetCurrentDirectory(carpetaAnterior)
                CompruebaErrores()
                ' When the model reports errors neither E2S.exe nor CargaCB_Resultados runs.
                If erroresCalculo = False Then
                    ' E2S.exe runs only when E2S.config is in the work folder, and it runs hidden.
                    ' The timeout of 10000000 ms is about 2 hours 47 minutes. When it expires,
                    ' Shell stops waiting and the code continues.
                    If File.Exists(rutadirectorio & "\E2S.config") Then


                        Dim carpetaAnteriorE2S = Directory.GetCurrentDirectory()
                        Directory.SetCurrentDirectory(rutadirectorio)
                        Shell("""" & IO.Path.Combine(Application.StartupPath, "E2S.exe") & """", vbHide, True, 10000000)
                        Directory.SetCurrentDirectory(carpetaAnteriorE2S)

                    End If
                    ' Results are loaded whether or not E2S.exe ran.
                    CargaCB_Resultados()
                End If
            End If

            ' This also covers the case where EscribeModelo returned False.
            BT_Calcular.Text = My.Resources.Calcular
            BT_Calcular.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The inner join leaves out any type-200 element that has no APO_CUENCAS row. GuardaCuencas
    ''' creates those rows before it calls this method. Aquifers and outlet points are loaded over
    ''' the same open connection.
    ''' </summary>
    Public Sub CreaDataTables()
        mcBDA.AbrirBDA()
        Dt_NomCuencas = mcBDA.dtConsultaBD("SELECT TAuxEscElem.*, APO_CUENCAS.DESCRIPCION " & _
                                           "FROM TAuxEscElem INNER JOIN APO_CUENCAS ON TAuxEscElem.CodElemento = APO_CUENCAS.CODIGO_CUENCA " & _
                                           "WHERE (((TAuxEscElem.CodTipoElem)=200)) ORDER BY TAuxEscElem.CodElemento;", False)
        ' Setting the DataSource replaces the grid rows and columns, so FormateoDataGrids has to
        ' run afterwards.
        DG_Cuencas.DataSource = Dt_NomCuencas

        Dt_Acuiferos = mcBDA.dtConsultaBD("SELECT * FROM APO_ACUIFEROS", False)
        Dt_DesAgues = mcBDA.dtConsultaBD("SELECT * FROM APO_PUNTOS_DESAGUE", False)
        mcBDA.CerrarBDA()

    End Sub
    ''' <summary>
    ''' Columns are looked up by name. If a query column is renamed, the indexer fails.
    ''' </summary>
    Public Sub FormateoDataGrids()
        DG_Cuencas.RowHeadersWidth = 20
        DG_Cuencas.Columns("CodElemento").Visible = False
        DG_Cuencas.Columns("CodEscenario").Visible = False
        DG_Cuencas.Columns("CodTipoElem").Visible = False
        DG_Cuencas.Columns("NudoOrigen").Visible = False
        DG_Cuencas.Columns("NudoDestino").Visible = False
        DG_Cuencas.Columns("NumUser").Visible = False
        DG_Cuencas.Columns("NomElem").HeaderText = My.Resources.HeaderNom
        DG_Cuencas.Columns("DESCRIPCION").HeaderText = My.Resources.Descripcion
        ' Sorting is disabled on every column. Handlers such as CellClick read
        ' Dt_NomCuencas.Rows(e.RowIndex), which is right only while grid order matches table
        ' order.
        For x = 0 To DG_Cuencas.Columns.Count - 1
            DG_Cuencas.Columns(x).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Binding again (GuardaCuencas) leaves the button column of AbrirProyecto first, and Mono's
        ' grid fills the widths only as columns come and go, not when some are hidden: the
        ' description goes after the name, the button last, and the grid is laid out again.
        If DG_Cuencas.Columns.Contains("Botón") Then
            DG_Cuencas.Columns("DESCRIPCION").DisplayIndex = DG_Cuencas.Columns("NomElem").DisplayIndex + 1
            DG_Cuencas.Columns("Botón").DisplayIndex = DG_Cuencas.Columns.Count - 1
        End If
        DG_Cuencas.PerformLayout()
    End Sub

    ''' <summary>
    ''' Loads the tables, binds them and formats the grid, in the order FormateoDataGrids needs.
    ''' </summary>
    Public Sub UpdateDGs()
        CreaDataTables()
        FormateoDataGrids()
    End Sub
    ''' <summary>
    ''' The grid raises this event once for each selected row. The shared fields make one question
    ''' cover the whole deletion. Example with 3 rows and Cancel: the first call sets cuentaRows to
    ''' 1. The next two calls take the cancelado branch and bring it to 2 and then 3. At 3, which
    ''' equals SelectedRows.Count, the flags are reset for the next deletion.
    ''' </summary>
    Private Sub DG_Cuencas_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DG_Cuencas.UserDeletingRow
        Dim respuesta As MsgBoxResult
        If DG_Cuencas.SelectedRows.Count > 1 And inicioBorrado = True Then
            'Preguntamos si quiere borrar multiples filas
            respuesta = MsgBox(My.Resources.EliminarCuencMult, MsgBoxStyle.OkCancel, My.Resources.atencion)
            inicioBorrado = False
        ElseIf DG_Cuencas.SelectedRows.Count < 2 And inicioBorrado = True Then
            'Preguntamos si quiere borrar la fila
            respuesta = MsgBox(My.Resources.EliminarCuenc, MsgBoxStyle.OkCancel, My.Resources.atencion)
            inicioBorrado = False

        ElseIf cancelado = True Then
            e.Cancel = True
            cuentaRows = cuentaRows + 1
            If cuentaRows = DG_Cuencas.SelectedRows.Count Then
                inicioBorrado = True
                cancelado = False
                cuentaRows = 0
            End If

            Exit Sub

        End If

        ' Later calls of an accepted deletion reach none of the three branches above. respuesta
        ' then keeps its default value, which is not Cancel, so those calls take the Else path.
        If respuesta = MsgBoxResult.Cancel Then
            cancelado = True
            cuentaRows = 1 'Hay que contar la primera fila borrada por lo tanto inicia en 1
            e.Cancel = True
            If cuentaRows = DG_Cuencas.SelectedRows.Count Then
                inicioBorrado = True
                cancelado = False
                cuentaRows = 0
            End If
        Else
            cancelado = False
            ' While more than one row is still selected, BorradoMultiple stays True. When one row
            ' is left, inicioBorrado is reset and BorradoMultiple is cleared, so the deleted
            ' handler saves once, at the end.
            If DG_Cuencas.SelectedRows.Count > 1 Then
                BorradoMultiple = True
                Exit Sub
            Else
                inicioBorrado = True
            End If
        End If
        BorradoMultiple = False


    End Sub
    ''' <summary>
    ''' Saves only once per deletion. While BorradoMultiple is set, it returns as long as two or
    ''' more rows are selected. It also returns when the single selected row has a name. After the
    ''' checks, GuardaCuencas rewrites TAuxEscElem from a table that no longer holds the deleted
    ''' rows.
    ''' </summary>
    Private Sub DG_Cuencas_UserDeletedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DG_Cuencas.UserDeletedRow
        ' Mono also raises this event when the edit of the new row is cancelled: that is no deletion.
        If e.Row Is Nothing Then Exit Sub
        If e.Row.IsNewRow Then Exit Sub

        If BorradoMultiple = True Then
            If DG_Cuencas.SelectedRows.Count >= 2 Then
                Exit Sub
            End If

            If DG_Cuencas.SelectedRows.Count = 1 Then
                ' A name value of Nothing makes GetType throw. The exception is swallowed and the
                ' save below still runs.
                Try
                    ' si se trata de un error
                    If Not DG_Cuencas.SelectedRows(0).Cells("NomElem").Value.GetType Is GetType(DBNull) Then
                        Exit Sub
                    End If
                Catch ex As Exception

                End Try

            End If

        End If

        inicioBorrado = True

        GuardaCuencas()
        Dt_NomCuencas.AcceptChanges()
        ActualizaTablaCuencas()

    End Sub
    Private Sub DG_Cuencas_KeyDown(sender As Object, e As KeyEventArgs) Handles DG_Cuencas.KeyDown
        FuncionesEspeciales.BorraFilas(DG_Cuencas, e, AddressOf DG_Cuencas_UserDeletingRow, AddressOf DG_Cuencas_UserDeletedRow)
    End Sub
    ''' <summary>
    ''' Saves first, so a newly typed sub-basin already has its APO_CUENCAS row when InfoCuencas
    ''' opens for it.
    ''' </summary>
    Private Sub DG_Cuencas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Cuencas.CellDoubleClick


        ' The dialog is refused while the clicked row is still being edited.
        If DG_Cuencas.CurrentCell.IsInEditMode AndAlso e.RowIndex = DG_Cuencas.CurrentCell.RowIndex Then

            MsgBox(My.Resources.DejarEditar)
            Exit Sub
        End If

        GuardaCuencas()
        If Not (Dt_NomCuencas.Rows.Count) = 0 Then

            If Not e.RowIndex = -1 Then
                ' A RowIndex equal to the table row count is the new-row placeholder. For example,
                ' with 5 table rows, grid row 5 opens nothing. RowIndex -1 is the header.
                If e.RowIndex = (Dt_NomCuencas.Rows.Count) Then

                Else
                    IndCuenca = e.RowIndex
                    Try
                        ' Any open InfoCuencas is closed first, because ShowDialog fails on a form
                        ' that is already shown. IndCuenca is set before the dialog opens.
                        For Each fm As Form In Application.OpenForms
                            If UCase(fm.Name) = UCase("InfoCuencas") Then
                                InfoCuencas.Close()
                            End If
                        Next
                    Catch ex As Exception

                    End Try


                    DG_Cuencas.Rows(IndCuenca).Selected = True
                    DG_Cuencas.CurrentCell = DG_Cuencas.Rows(IndCuenca).Cells("NomElem")


                    Try
                        InfoCuencas.ShowDialog()
                    Catch ex As Exception
                    End Try

                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' A click in the button column opens InfoCuencas in the same way as a double click. A click in
    ''' the name column selects the sub-basin on the map, but only while FormGIS is open.
    ''' </summary>
    Private Sub DG_Cuencas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Cuencas.CellClick

        If Not e.ColumnIndex = -1 Then
            If DG_Cuencas.Columns(e.ColumnIndex).Name.Equals("Botón") Then
                ' Normally the grid has one row more than the table, the new-row placeholder. For
                ' example, 5 table rows show as 6 grid rows. When the counts differ, the name in
                ' the clicked row is added to the table as a new row so GuardaCuencas stores it.
                ' A blank row of Mono's grid gives a row with no name (DBNull), which it drops.
                If Not (DG_Cuencas.Rows.Count - 1 = Dt_NomCuencas.Rows.Count) Then

                    Dim elem As Object = DG_Cuencas.Rows.Item(e.RowIndex).Cells("NomElem").Value

                    Dt_NomCuencas.AcceptChanges()
                    Dt_NomCuencas.Rows.Add()
                    Dt_NomCuencas.Rows(Dt_NomCuencas.Rows.Count - 1).Item("NomElem") = elem

                End If

                GuardaCuencas()

                ' From here the steps match CellDoubleClick, after the save.
                If Not (Dt_NomCuencas.Rows.Count) = 0 Then

                    If Not e.RowIndex = -1 Then
                        If e.RowIndex = (Dt_NomCuencas.Rows.Count) Then

                        Else
                            IndCuenca = e.RowIndex
                            Try
                                For Each fm As Form In Application.OpenForms
                                    If UCase(fm.Name) = UCase("InfoCuencas") Then
                                        InfoCuencas.Close()
                                    End If
                                Next
                            Catch ex As Exception

                            End Try


                            DG_Cuencas.Rows(IndCuenca).Selected = True
                            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(IndCuenca).Cells("NomElem")


                            Try
                                InfoCuencas.ShowDialog()
                            Catch ex As Exception
                            End Try

                        End If

                    End If

                End If
            ElseIf DG_Cuencas.Columns(e.ColumnIndex).Name.Equals("NomElem") Then

                Try
                    For Each fm As Form In Application.OpenForms
                        If UCase(fm.Name) = UCase("FormGIS") Then


                            Dim codGIS As Integer = -1
                            ' Busco Id de la cuenca que dibujo
                            mcBDA.AbrirBDA()
                            ' COD_GIS is looked up through the code of the table row with the same
                            ' index as the clicked grid row. If the value cannot be converted,
                            ' such as DBNull, codGIS stays -1 and that value is still passed on.
                            Dim dtCodGIS = mcBDA.dtConsultaBD("SELECT APO_CUENCAS.COD_GIS " & _
                                                                       "FROM APO_CUENCAS " & _
                                                                       "WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & Dt_NomCuencas.Rows(e.RowIndex).Item("CodElemento") & "));", False)
                            mcBDA.CerrarBDA()
                            If Not dtCodGIS.Rows.Count = 0 Then
                                Try
                                    codGIS = dtCodGIS.Rows(0).Item(0)
                                Catch ex As Exception

                                End Try


                                ' Selecciona la subcuenca en el mapa
                                FormGIS.LlamarFormInfo()


                                ' The layer and column settings are copied to Gis1 only when
                                ' NewInfoAgregar is True. Otherwise nothing is selected on the
                                ' map.
                                If FormGIS.NewInfoAgregar = True Then

                                    FormGIS.Gis1.LayerSubCuenc = FormGIS.numLayer
                                    FormGIS.Gis1.ColumName = FormGIS.C_name
                                    FormGIS.Gis1.ColumArea = FormGIS.C_area
                                    FormGIS.Gis1.ColumCode = FormGIS.C_code

                                    FormGIS.Gis1.SeleccionarSubcuenca(codGIS)

                                End If

                            End If

                        End If
                    Next
                Catch ex As Exception

                End Try

            End If

        End If

    End Sub
    Private Sub DG_Cuencas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Cuencas.CellEndEdit
        ' Any exception ends the handler without the name checks. An example is a cell value of
        ' Nothing, where GetType throws.
        Try
            FuncionesEspeciales.TerminaFilaNueva(DG_Cuencas, e.RowIndex, AddressOf GuardaCuencas)
            ' Mono's grid keeps an emptied name as "" where other runtimes give DBNull.
            If DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value.ToString = "" Then DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value = DBNull.Value
            ' A row with a code is an existing sub-basin, the last one too: an empty name or a name
            ' over 50 characters is reverted to the value saved in CellBeginEdit. On a row being
            ' added, which has no code yet, an empty name removes the row instead. The changes are
            ' accepted once the grid has moved on: accepting them binds Mono's grid again, and its
            ' move to the next cell (Enter) then ends the program.
            If Not DG_Cuencas.Rows(e.RowIndex).Cells("CodElemento").Value.GetType Is GetType(DBNull) Then
                If DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value.GetType Is GetType(DBNull) Then
                    MsgBox(My.Resources.NomNoBlanco, MsgBoxStyle.OkOnly, My.Resources.atencion)
                    DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value = nomsubcuenca
                    DG_Cuencas.Refresh()
                    'Codigo para refresccar los cambios
                    BeginInvoke(New MethodInvoker(AddressOf Dt_NomCuencas.AcceptChanges))
                ElseIf CStr(DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value).Length > 50 Then
                    MsgBox(My.Resources.NomNoMas50, MsgBoxStyle.OkOnly, My.Resources.atencion)
                    DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value = nomsubcuenca
                    DG_Cuencas.Refresh()
                    'Codigo para refresccar los cambios
                    BeginInvoke(New MethodInvoker(AddressOf Dt_NomCuencas.AcceptChanges))
                End If
            Else
                If DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value.GetType Is GetType(DBNull) Then
                    ' A new row whose name was emptied is removed, not reverted.
                    DG_Cuencas.Rows.RemoveAt(e.RowIndex)
                    DG_Cuencas.Refresh()
                    'Codigo para refresccar los cambios
                    BeginInvoke(New MethodInvoker(AddressOf Dt_NomCuencas.AcceptChanges))
                ElseIf CStr(DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value).Length > 50 Then
                    MsgBox(My.Resources.NomNoMas50, MsgBoxStyle.OkOnly, My.Resources.atencion)
                    DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value = nomsubcuenca
                    DG_Cuencas.Refresh()
                    'Codigo para refresccar los cambios
                    BeginInvoke(New MethodInvoker(AddressOf Dt_NomCuencas.AcceptChanges))
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub DG_Cuencas_CurrentCellChanged(sender As Object, e As EventArgs) Handles DG_Cuencas.CurrentCellChanged
        FuncionesEspeciales.GuardaFilaNueva(DG_Cuencas, AddressOf GuardaCuencas)
    End Sub
    ''' <summary>
    ''' Remembers the name before editing, so CellEndEdit can revert to it. If the value is Nothing
    ''' or DBNull, nomsubcuenca keeps whatever it held before.
    ''' </summary>
    Private Sub DG_Cuencas_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DG_Cuencas.CellBeginEdit
        If Not IsNothing(DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value) Then
            If Not (DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value.GetType Is GetType(DBNull)) Then nomsubcuenca = DG_Cuencas.Rows(e.RowIndex).Cells("NomElem").Value
        End If

    End Sub

    ''' <summary>
    ''' Every call rewrites all type-200 rows of TAuxEscElem from Dt_NomCuencas. It adds default
    ''' APO_CUENCAS rows for new codes, stores all descriptions, and binds the grid again.
    ''' </summary>
    Public Sub GuardaCuencas()
        ' CreaDataTables binds the grid again below.
        FuncionesEspeciales.SueltaFilaNueva(DG_Cuencas, Dt_NomCuencas, "NomElem")
        Dt_NomCuencas.AcceptChanges()
        Dim sSQL As String = ""
        Dim avisoNombresDuplicados As Boolean = False
        Dim duplicado As Integer = 2
        Dim numFilas As Integer = 0
        numFilas = Dt_NomCuencas.Rows.Count

        ' Duplicate names in column 3 are renamed by comparing every pair of rows. Example: the
        ' names A, A, A become A, A_(2), A_(3). The suffix counter restarts at 2 for each i.
        For i As Integer = 0 To numFilas - 2
            For j As Integer = i + 1 To numFilas - 1
                If Dt_NomCuencas.Rows(i).Item(3) = Dt_NomCuencas.Rows(j).Item(3) Then
                    'reemplaza NomElem en Dt_NomCuencas.Rows(j).Item(3) por el mismo valor más "_(n)"
                    Dt_NomCuencas.Rows(j).Item(3) = Dt_NomCuencas.Rows(j).Item(3) & "_(" & duplicado & ")"
                    duplicado = duplicado + 1
                    avisoNombresDuplicados = True
                End If
            Next
            duplicado = 2
        Next

        ' Every row gets the current scenario, element type and user before the write, including
        ' rows added in the grid.
        For Each dfCuenc As DataRow In Dt_NomCuencas.Rows

            dfCuenc.Item(0) = Escenario
            dfCuenc.Item(2) = CodTipoElemento
            dfCuenc.Item(6) = NumUser


        Next

        ' The arguments are a DELETE of all type-200 rows, the key column, and the start of an
        ' INSERT with the SCampos_NomCuencas fields. A False result only shows a message, and
        ' saving continues.
        If Not mcBDA.ActualizaTabla(Dt_NomCuencas, "Delete TAuxEscElem.* FROM TAuxEscElem " & _
                                    "WHERE (((TAuxEscElem.CodTipoElem)=200));", "CodElemento",
                                    "INSERT INTO TAuxEscElem(CodEscenario, CodElemento, CodTipoElem, " & _
                                    " NomElem, NumUser) VALUES (", SCampos_NomCuencas) Then
            MsgBox(My.Resources.ActualizaTabla)
        End If
        mcBDA.AbrirBDA()

        ' The left join with the CODIGO_CUENCA Is Null filter finds stored elements that have no
        ' APO_CUENCAS row yet, which are the new sub-basins.
        Dt_NuevasCuencas = mcBDA.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem, " & _
                                          "APO_CUENCAS.SUPERFICIE_CUENCA " & _
                                           "FROM TAuxEscElem LEFT JOIN APO_CUENCAS ON TAuxEscElem.[CodElemento] = APO_CUENCAS.[CODIGO_CUENCA] " & _
                                           "WHERE (((APO_CUENCAS.CODIGO_CUENCA) Is Null) AND ((TAuxEscElem.CodTipoElem)=200));", False)
        mcBDA.CerrarBDA()

        For Each dfNuevasCuencas As DataRow In Dt_NuevasCuencas.Rows
            mcBDA.AbrirBDA()
            sSQL = "INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA, COL_PRECIP, COL_EVAPO, COL_TEMP, RES_PARCIALES, AJ_PRECIP, AJ_ETP, AJ_TEMP, COD_DESAGUE_SUP, COD_ACUIF_DESAGUE, TIPO_MODELO_NIEVE, DESCRIPCION) VALUES "
            ' The 13 values follow the column list in order. Surface, data columns, outlet,
            ' aquifer and snow model are 0. The three adjustments AJ_ are 1, and the description
            ' is empty. TIPO_MODELO_CUENCA is not in the list, so unless the database fills it,
            ' the query in BT_Calcular_Click does not pick this sub-basin.
            sSQL = sSQL & "(" & dfNuevasCuencas("CodElemento") & ", " & 0 & " ," & 0 & " ," & 0 & " ," & 0 & " ," & 0 & " ," & 1 & " ," & 1 & " ," & 1 & " ," & 0 & " ," & 0 & "," & 0 & ", '')"

            mcBDA.InserSQL2(sSQL)
            mcBDA.CerrarBDA()
        Next

        ' Runs after the inserts, so new sub-basins already have a row to update. Single quotes
        ' are doubled for the SQL literal, so a'b is stored from 'a''b'.
        For Each dr As DataRow In Dt_NomCuencas.Rows
            mcBDA.AbrirBDA()
            mcBDA.InserSQL("UPDATE APO_CUENCAS SET APO_CUENCAS.DESCRIPCION ='" & dr("DESCRIPCION").ToString.Replace("'", "''") & "' WHERE APO_CUENCAS.CODIGO_CUENCA=" & dr("CodElemento") & ";")
            mcBDA.CerrarBDA()
        Next

        ' Binding again shows exactly what is now stored.
        CreaDataTables()
        FormateoDataGrids()

        If avisoNombresDuplicados = True Then
            MsgBox(My.Resources.CuencaDupli)
        End If

        ' FormGIS receives the new table. Any failure here is ignored.
        Try
            FormGIS.Dame_DT = Dt_NomCuencas
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The combo positions are stored, not the dates themselves. If nothing is selected, the
    ''' position is -1. The UPDATE has no WHERE, so it sets every APO_FECHA row.
    ''' </summary>
    Public Sub GuardaFechas()
        Dim FechaIni As Integer = CB_FechIni.SelectedIndex
        Dim FechaFin As Integer = CB_FechFin.SelectedIndex
        Dim Acumulacion As Integer = CB_Acumulados.SelectedIndex

        mcBDA.AbrirBDA()
        mcBDA.InserSQL("UPDATE APO_FECHA SET APO_FECHA.FECHA_INI =" & FechaIni & _
                       ", APO_FECHA.FECHA_FIN =" & FechaFin & _
                       ", APO_FECHA.ACUMULACION =" & Acumulacion & ";")
        mcBDA.CerrarBDA()

    End Sub

End Class
