Friend Class FuncionesEspeciales


    Public Function PegarTablaDePortapapeles(ByRef xTabla As DataGridView, ByRef dtOrig As DataTable)
        Try
            With xTabla
                Dim icolang, iFila As Integer


                iFila = 0
                ' Pasted values start at column 1, so column 0 is never overwritten.
                icolang = 1

                If My.Computer.Clipboard.ContainsText Then
                    Dim strClip, strArray() As String, aSelArray() As String
                    Dim nextline As String, aRowVals As String, avalue As String
                    Dim i As Integer, iRowCount As Integer, iColCurrent As Integer

                    strClip = My.Computer.Clipboard.GetText
                    strArray = Split(strClip, vbLf)
                    'If the row in the clipboard is greather than the rows in "Origen" Grid
                    ' we create a new rows in table original
                    If strArray.Count > (dtOrig.Rows.Count) Then
                        iRowCount = strArray.Count - dtOrig.Rows.Count
                        ' Adds one fewer row than the line surplus because text ending in a
                        ' newline yields an empty last element; e.g. 5 lines against 2 rows adds
                        ' 2, giving 4.
                        For i = 0 To iRowCount - 2
                            dtOrig.Rows.Add()
                        Next
                    End If

                    For Each nextline In strArray
                        ' Blank lines are skipped without advancing the grid row.
                        If nextline <> "" Then
                            iColCurrent = icolang
                            Dim row As DataGridViewRow = .Rows(iFila)
                            aRowVals = nextline
                            aSelArray = Split(aRowVals, vbTab)
                            For Each avalue In aSelArray
                                row.Cells(iColCurrent).Value = avalue
                                iColCurrent = iColCurrent + 1
                                ' Values beyond the last column are dropped.
                                If iColCurrent >= row.Cells.Count Then Exit For
                            Next
                            row = Nothing
                            iFila = iFila + 1
                            If iFila > .Rows.Count Then Exit For
                        End If

                    Next
                End If
            End With
        Catch ex As Exception

        End Try
    End Function

End Class
