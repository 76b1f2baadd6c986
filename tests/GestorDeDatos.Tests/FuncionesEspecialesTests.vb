''' <summary>
''' Pastes text copied from a spreadsheet into a grid that shows its table.
''' </summary>
Public Class FuncionesEspecialesTests

    <Fact>
    Public Sub PegaCadaLineaEnSuFila()
        Dim tabla As New DataTable()
        tabla.Columns.Add("N")
        tabla.Columns.Add("A")
        tabla.Columns.Add("B")
        tabla.Rows.Add()
        Using rejilla As New DataGridView()
            rejilla.AllowUserToAddRows = False
            rejilla.BindingContext = New BindingContext()
            rejilla.DataSource = tabla
            ' CR LF line ends, and none after the last line, as a spreadsheet copies them.
            Clipboard.SetText("1" & vbTab & "2" & vbCrLf & "3" & vbTab & "4" & vbCrLf & "5" & vbTab & "6")
            Using dialogos As New Dialogos()
                Call New FuncionesEspeciales().PegarTablaDePortapapeles(rejilla, tabla)
            End Using
        End Using

        Assert.Equal("1,2 3,4 5,6", String.Join(" ", tabla.Rows.Cast(Of DataRow).Select(Function(fila) fila("A") & "," & fila("B"))))
    End Sub

End Class
