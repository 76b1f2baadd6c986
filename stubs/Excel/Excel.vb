' Stand-in for the Excel automation library: Excel is a host program that can't run here.
' It holds only the members that GestorDeDatos calls (ControlDatosLib.CrearExcel). Workbooks.Open
' opens a workbook only if its file exists, and Run records each macro it is asked to run in the
' trace log, without running it. Quit closes the open workbook.

Public Class Application
    Public Visible As Boolean
    Public ReadOnly Workbooks As New Workbooks

    Public Function Run(ByVal Macro As Object, ParamArray Args() As Object) As Object
        If Workbooks.Abierto Is Nothing Then
            Throw New System.InvalidOperationException("No hay ningún libro abierto para ejecutar la macro " & Macro)
        End If
        System.Diagnostics.Trace.WriteLine("Excel: " & Workbooks.Abierto.FullName & " macro " & Macro & "(" & String.Join(", ", Args) & ")")
        Return Nothing
    End Function

    Public Sub Quit()
        Workbooks.Abierto = Nothing
    End Sub
End Class

Public Class Workbooks
    Friend Abierto As Workbook

    Public Function Open(ByVal Filename As String) As Workbook
        If Not System.IO.File.Exists(Filename) Then
            Throw New System.IO.FileNotFoundException("No se encuentra el libro " & Filename, Filename)
        End If
        Abierto = New Workbook With {.FullName = System.IO.Path.GetFullPath(Filename)}
        Return Abierto
    End Function
End Class

Public Class Workbook
    Friend FullName As String
End Class
