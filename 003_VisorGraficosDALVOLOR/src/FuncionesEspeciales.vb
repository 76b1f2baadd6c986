''' <summary>
''' Pastes tab-separated clipboard text into a grid. Each non-blank line fills one grid row,
''' starting from the top row, and each tab-separated value fills one cell, starting at the second
''' column. Before pasting, the backing table gets extra rows when there are more non-blank lines
''' than it has rows. Any exception is shown in a message box instead of being raised.
''' </summary>
Friend Class FuncionesEspeciales


    Public Function PegarTablaDePortapapeles(ByRef xTabla As DataGridView, ByRef dtOrig As DataTable)
        Try
            With xTabla
                Dim primeraColumna, iFila As Integer


                iFila = 0
                ' Column index 0 is never written; pasted values always start at index 1.
                primeraColumna = 1

                If My.Computer.Clipboard.ContainsText Then
                    Dim strClip, strArray() As String, aSelArray() As String
                    Dim nextline As String, avalue As String
                    Dim i As Integer, iRowCount As Integer, iColCurrent As Integer

                    strClip = My.Computer.Clipboard.GetText
                    ' Turning CRLF into LF lets both line-ending styles split the same way; a
                    ' trailing newline leaves an empty last element, which the blank-line checks
                    ' skip.
                    strArray = Split(Replace(strClip, vbCrLf, vbLf), vbLf)
                    'If the row in the clipboard is greather than the rows in "Origen" Grid
                    ' we create a new rows in table original
                    ' Only non-blank lines take a row, so they are the ones counted.
                    iRowCount = 0
                    For Each nextline In strArray
                        If nextline <> "" Then iRowCount = iRowCount + 1
                    Next
                    ' Example: 5 non-blank lines and 3 table rows means 2 rows are added.
                    If iRowCount > (dtOrig.Rows.Count) Then
                        iRowCount = iRowCount - dtOrig.Rows.Count
                        For i = 0 To iRowCount - 1
                            dtOrig.Rows.Add()
                        Next
                    End If

                    For Each nextline In strArray
                        If nextline <> "" Then
                            iColCurrent = primeraColumna
                            Dim row As DataGridViewRow = .Rows(iFila)
                            aSelArray = Split(nextline, vbTab)
                            For Each avalue In aSelArray
                                row.Cells(iColCurrent).Value = avalue
                                iColCurrent = iColCurrent + 1
                                ' Values past the last cell of the row are dropped.
                                If iColCurrent >= row.Cells.Count Then Exit For
                            Next
                            iFila = iFila + 1
                            ' Pasting stops once the grid has no more rows, even if lines remain.
                            If iFila >= .Rows.Count Then Exit For
                        End If

                    Next
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

End Class
