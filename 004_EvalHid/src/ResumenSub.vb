''' <summary>
''' Statistical summary of the series. Plainest form its caller compiles against; the editing
''' issue completes it.
''' </summary>
Public Class ResumenSub
    Inherits System.Windows.Forms.Form
End Class
