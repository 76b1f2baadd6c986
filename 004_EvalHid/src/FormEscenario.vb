''' <summary>
''' Scenario choice dialog: the callers fill CB_Escenario and read NoEscenario and IndEscenario.
''' Plainest form its callers compile against; the editing issue completes it.
''' </summary>
Public Class FormEscenario
    Inherits System.Windows.Forms.Form
    Friend WithEvents CB_Escenario As New ComboBox
    Public NoEscenario As Boolean
    Public IndEscenario As Integer
End Class
