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
                ' Any exception ends the paste silently and keeps the cells already written.
                iFila = 0                 ' Inicio en la 1ª fila
                iColumna = 1              ' Inicio en la 1ª columna de datos (El 0 es del nº de fila)

                ' Clipboard contents that are not text leave the grid unchanged.
                If My.Computer.Clipboard.ContainsText Then
                    sTexto = My.Computer.Clipboard.GetText()
                    ' Extraemos las filas en sFila
                    sFilas = Split(sTexto, vbLf)
                    'Antes de jaurriarnos tenemos que mirar que hay filas dispones
                    If sFilas.Count > dtOrig.Rows.Count Then
                        'Ampliamos el original en tantas filas como tiene de más
                        Dim rows_to_add As Integer = sFilas.Count - dtOrig.Rows.Count
                        ' One row fewer than the difference is added, allowing for the empty piece
                        ' after a trailing line feed: 3 table rows and the text "a\nb\nc\nd\n"
                        ' give 5 pieces and 1 added row.
                        For i = 0 To rows_to_add - 2
                            dtOrig.Rows.Add()
                        Next
                    End If

                    For Each sDatos In sFilas
                        ' Empty lines are skipped without using up a grid row.
                        If sDatos <> "" Then
                            iColumna = 1              ' Inicio en la 1ª columna de datos (El 0 es del nº de fila)
                            With .Rows(iFila)
                                ' Only line feeds split rows, so with CR LF text a carriage return
                                ' stays at the end of each row's last value.
                                DatosAr = Split(sDatos, vbTab)
                                For Each DatoAr In DatosAr
                                    .Cells(iColumna).Value = DatoAr
                                    iColumna += 1
                                    ' Values beyond the last grid column are dropped.
                                    If iColumna >= .Cells.Count Then Exit For
                                Next
                            End With
                            iFila += 1
                            If iFila > .Rows.Count Then Exit For
                        End If
                    Next
                End If

            End With
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
