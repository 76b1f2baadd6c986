''' <summary>
''' The summaries module. The chart only enables and disables it (DeshabilitarModulos); nothing
''' else of it is used.
''' </summary>
Public Class Charter_Resumenes
    Inherits UserControl
End Class
