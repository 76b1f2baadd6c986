Partial Public Class Atributtes
    Public NumShape As Integer

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, since the grid does not exist before it.
        AddHandler DG_Atributtes.SelectionChanged, AddressOf DG_Atributtes_SelectionChanged
    End Sub
End Class
