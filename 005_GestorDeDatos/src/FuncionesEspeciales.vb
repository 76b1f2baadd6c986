Option Explicit On

Public Class FuncionesEspeciales
#Region "Organizadas"

#End Region

#Region "no_Organizadas"
    ''' <summary>
    ''' Rows are added to dtOrig, not to the grid, so they reach the grid only if it displays
    ''' dtOrig.
    ''' </summary>
    Sub PegarTablaDePortapapeles(ByRef xTabla As DataGridView, ByRef dtOrig As DataTable)
        'Pega los datos del portapapeles en el DataGridView
        ' a partir de la primera fila y la primera columna de datos.

        Try

            Dim iFila, iColumna As Integer
            Dim iNumFila As Integer      ' Pos em el array
            Dim sTexto As String         ' Contenido del portaPapeles
            Dim sFilas() As String       ' Array interno de filas
            Dim sDatos As String         ' guarda la siguiente fila de 
            Dim DatosAr() As String      ' Array de datos en para meter en
            Dim DatoAr As String
            ' Recuperamos los datos del portapapele si los hay

            With xTabla
                ' Any exception ends the paste with its message and keeps the cells already written.
                iFila = 0                 ' Inicio en la 1ª fila
                iColumna = 1              ' Inicio en la 1ª columna de datos (El 0 es del nº de fila)

                ' Clipboard contents that are not text leave the grid unchanged.
                If My.Computer.Clipboard.ContainsText Then
                    sTexto = My.Computer.Clipboard.GetText()
                    ' Extraemos las filas en sFila
                    ' CR LF line ends become LF, and a last line feed leaves no empty piece.
                    sFilas = Split(Replace(sTexto, vbCrLf, vbLf).TrimEnd(vbLf), vbLf)
                    'Antes de jaurriarnos tenemos que mirar que hay filas dispones
                    If sFilas.Count > dtOrig.Rows.Count Then
                        'Ampliamos el original en tantas filas como tiene de más
                        Dim rows_to_add As Integer = sFilas.Count - dtOrig.Rows.Count
                        ' 3 table rows and the text "a\nb\nc\nd\n" give 4 pieces and 1 added row.
                        For i = 0 To rows_to_add - 1
                            dtOrig.Rows.Add()
                        Next
                    End If

                    For Each sDatos In sFilas
                        ' Empty lines are skipped without using up a grid row.
                        If sDatos <> "" Then
                            iColumna = 1              ' Inicio en la 1ª columna de datos (El 0 es del nº de fila)
                            With .Rows(iFila)
                                DatosAr = Split(sDatos, vbTab)
                                For Each DatoAr In DatosAr
                                    .Cells(iColumna).Value = DatoAr
                                    iColumna += 1
                                    ' Values beyond the last grid column are dropped.
                                    If iColumna >= .Cells.Count Then Exit For
                                Next
                            End With
                            iFila += 1
                            If iFila >= .Rows.Count Then Exit For
                        End If
                    Next
                End If

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
End Class
