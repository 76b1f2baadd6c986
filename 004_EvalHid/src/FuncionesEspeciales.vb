Friend Class FuncionesEspeciales
    Public Function PegarTablaDePortapapeles(ByRef xTabla As DataGridView, ByRef dtOrig As DataTable)
        Try
            Dim myDGW As DataGridView = xTabla
            Dim lngrowindex As Integer = 0
            ' Column 0 of the grid is skipped, so pasted values start in the second column.
            Dim lngcolumnindex As Integer = 1
            If My.Computer.Clipboard.ContainsText Then
                Dim rows() As String = Split(My.Computer.Clipboard.GetText(), vbLf)
                Dim i As Integer
                If rows.Count > dtOrig.Rows.Count Then
                    ' This adds one row fewer than the missing count, because text ending in a
                    ' line feed splits into a final empty entry. For example, 5 entries and 2
                    ' existing rows add 2 rows.
                    For i = 0 To (rows.Count - dtOrig.Rows.Count - 2)
                        dtOrig.Rows.Add()

                    Next
                End If
                For Each row As String In rows
                    ' Empty lines are skipped and do not advance the target row.
                    If Not row = "" Then
                        Dim coli As Integer = lngcolumnindex
                        With myDGW.Rows(lngrowindex)
                            For Each col As String In Split(row, vbTab)
                                .Cells(coli).Value = col
                                coli += 1
                                ' Tab-separated fields beyond the last grid cell are dropped.
                                If coli >= .Cells.Count Then Exit For
                            Next
                        End With
                        lngrowindex += 1
                        If lngrowindex > myDGW.Rows.Count Then Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Mono's grid deletes the selected rows on the Delete key with no UserDeletingRow nor
    ''' UserDeletedRow, whatever its KeyDown handlers answer. The grid's KeyDown runs them here for
    ''' each selected row, as the key does on other runtimes, and leaves it no row to delete.
    ''' </summary>
    Public Shared Sub BorraFilas(ByVal grid As DataGridView, ByVal e As KeyEventArgs, ByVal borrando As DataGridViewRowCancelEventHandler, ByVal borrada As DataGridViewRowEventHandler)
        If e.KeyCode <> Keys.Delete Then Exit Sub
        For Each fila As DataGridViewRow In grid.SelectedRows.Cast(Of DataGridViewRow).Where(Function(f) Not f.IsNewRow).ToList()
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
End Class
