''' <summary>
''' Series tools that InfoCuencas opens when no series file is loaded. Plainest form its callers
''' compile against; the editing issue completes it.
''' </summary>
Public Class Tools
    Inherits System.Windows.Forms.Form
End Class
