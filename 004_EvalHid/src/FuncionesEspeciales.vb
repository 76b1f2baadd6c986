Friend Class FuncionesEspeciales
    Public Sub PegarTablaDePortapapeles(ByRef rejilla As DataGridView, ByRef dtOrig As DataTable)
        Try
            Dim fila As Integer = 0
            ' Column 0 of the grid is skipped, so pasted values start in the second column.
            Dim columnaInicial As Integer = 1
            If My.Computer.Clipboard.ContainsText Then
                ' Spreadsheets end their lines with CR LF: the CR goes, so no last cell keeps it.
                Dim rows() As String = Split(Replace(My.Computer.Clipboard.GetText(), vbCrLf, vbLf), vbLf)
                Dim i As Integer
                ' Every non-empty line needs a row, whether or not the text ends in a line feed.
                Dim lineas As Integer = 0
                For Each row As String In rows
                    If Not row = "" Then lineas += 1
                Next
                If lineas > dtOrig.Rows.Count Then
                    For i = 0 To (lineas - dtOrig.Rows.Count - 1)
                        dtOrig.Rows.Add()

                    Next
                End If
                For Each row As String In rows
                    ' Empty lines are skipped and do not advance the target row.
                    If Not row = "" Then
                        Dim columna As Integer = columnaInicial
                        With rejilla.Rows(fila)
                            For Each col As String In Split(row, vbTab)
                                .Cells(columna).Value = col
                                columna += 1
                                ' Tab-separated fields beyond the last grid cell are dropped.
                                If columna >= .Cells.Count Then Exit For
                            Next
                        End With
                        fila += 1
                        If fila >= rejilla.Rows.Count Then Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A number as it goes into SQL text: with a point whatever the culture (0.3, never 0,3).
    ''' </summary>
    Public Shared Function NumeroSQL(ByVal valor As Object) As String
        Return Convert.ToString(valor, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Mono's grid deletes the selected rows on the Delete key with no UserDeletingRow nor
    ''' UserDeletedRow, whatever its KeyDown handlers answer. The grid's KeyDown runs them here for
    ''' each selected row, as the key does on other runtimes, and leaves it no row to delete. When
    ''' the last row goes with the current cell in it, Mono's grid moves that cell onto its new row
    ''' and then replaces the row, keeping a cell that binding the grid again trips over: the grid
    ''' lets go of its current cell first, and the rows stay selected.
    ''' </summary>
    Public Shared Sub BorraFilas(ByVal grid As DataGridView, ByVal e As KeyEventArgs, ByVal borrando As DataGridViewRowCancelEventHandler, ByVal borrada As DataGridViewRowEventHandler)
        If e.KeyCode <> Keys.Delete Then Exit Sub
        Dim filas As New List(Of DataGridViewRow)
        For Each fila As DataGridViewRow In grid.SelectedRows
            If Not fila.IsNewRow Then filas.Add(fila)
        Next
        If filas.Contains(grid.CurrentRow) Then
            grid.CurrentCell = Nothing
            For Each fila As DataGridViewRow In filas
                fila.Selected = True
            Next
        End If
        For Each fila As DataGridViewRow In filas
            Dim borrar As New DataGridViewRowCancelEventArgs(fila)
            borrando(grid, borrar)
            If Not borrar.Cancel Then
                CType(fila.DataBoundItem, DataRowView).Delete()
                borrada(grid, New DataGridViewRowEventArgs(fila))
            End If
        Next
        grid.ClearSelection()
        e.Handled = True
    End Sub

    ' Mono's grid begins a new row of the table's view as soon as its new row is entered, twice
    ' over, and keeps it under way in a field that only its own new-row code clears (Nothing on
    ' other runtimes).
    Private Shared ReadOnly filaNuevaEnCurso As Reflection.FieldInfo = GetType(DataGridView).GetField("new_row_editing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ''' <summary>
    ''' From a grid's CellEndEdit: Mono's grid keeps a name typed in its new row in an unfinished
    ''' row of the table's view, which it drops when it ends that row itself, or shows twice once it
    ''' is finished: the row is finished here, and saved once the grid is done with the key.
    ''' </summary>
    Public Shared Sub TerminaFilaNueva(ByVal grid As DataGridView, ByVal fila As Integer, ByVal guarda As Action)
        Dim dato As DataRowView = TryCast(grid.Rows(fila).DataBoundItem, DataRowView)
        If dato IsNot Nothing AndAlso dato.Row.RowState = DataRowState.Detached Then
            dato.EndEdit()
            GuardaFilaNueva(grid, guarda)
        End If
    End Sub

    ''' <summary>
    ''' Once the user's click or key is done and no dialog holds the form: when Mono's grid has a
    ''' new row under way that is no longer the current row (a name typed in it was finished in
    ''' CellEndEdit, or it was left with no name and begun again), its rows no longer follow its
    ''' table, and guarda saves the table, which binds the grid again (SueltaFilaNueva).
    ''' </summary>
    Public Shared Sub GuardaFilaNueva(ByVal grid As DataGridView, ByVal guarda As Action)
        Dim espera As New EsperaGuardado
        espera.grid = grid
        espera.guarda = guarda
        AddHandler Application.Idle, AddressOf espera.Intenta
    End Sub

    ''' <summary>The save GuardaFilaNueva leaves until the application is idle.</summary>
    Private Class EsperaGuardado
        Public grid As DataGridView
        Public guarda As Action

        Public Sub Intenta(ByVal sender As Object, ByVal e As EventArgs)
            If Control.MouseButtons <> MouseButtons.None Then Exit Sub
            If Not grid.IsDisposed Then
                If Not grid.FindForm().CanFocus Then Exit Sub
            End If
            RemoveHandler Application.Idle, AddressOf Intenta
            If grid.IsDisposed Then Exit Sub
            If filaNuevaEnCurso Is Nothing Then Exit Sub
            If Not filaNuevaEnCurso.GetValue(grid) Then Exit Sub
            Dim dato As DataRowView = Nothing
            If grid.CurrentRow IsNot Nothing Then dato = TryCast(grid.CurrentRow.DataBoundItem, DataRowView)
            If dato Is Nothing Then
                guarda()
            ElseIf dato.Row.RowState <> DataRowState.Detached Then
                guarda()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Before a grid's table is saved: meanwhile Mono's grid leaves blank rows in the table and
    ''' rows of its own. It lets go of the table, with no new row under way; a saved row whose name
    ''' (columna) was emptied gets it back, and the rows with no name go; the save binds the grid
    ''' again.
    ''' </summary>
    Public Shared Sub SueltaFilaNueva(ByVal grid As DataGridView, ByVal tabla As DataTable, ByVal columna As String)
        Dim enCurso As Boolean = False
        If filaNuevaEnCurso IsNot Nothing Then enCurso = filaNuevaEnCurso.GetValue(grid)
        If enCurso Or tabla.Select(columna & " IS NULL").Length > 0 Then
            If filaNuevaEnCurso IsNot Nothing Then filaNuevaEnCurso.SetValue(grid, False)
            grid.DataSource = Nothing
            For Each fila As DataRow In tabla.Select(columna & " IS NULL")
                If fila.RowState = DataRowState.Modified Then fila.RejectChanges()
                If fila(columna) Is DBNull.Value Then fila.Delete()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes an item of a list walked through its selection. Mono's ListBox keeps the other
    ''' selected indices as they were, so they then point one item further on (or past the end):
    ''' those after the item removed are selected again one place up.
    ''' </summary>
    Public Shared Sub QuitaElemento(ByVal lista As ListBox, ByVal elemento As Object)
        Dim quitado As Integer = lista.Items.IndexOf(elemento)
        Dim seleccion As New ArrayList(lista.SelectedIndices)
        lista.Items.RemoveAt(quitado)
        lista.ClearSelected()
        For Each indice As Integer In seleccion
            If indice < quitado Then lista.SetSelected(indice, True)
            If indice > quitado Then lista.SetSelected(indice - 1, True)
        Next
    End Sub
End Class
