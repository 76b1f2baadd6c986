''' <summary>
''' Scenario choice of the basin-model database. The callers fill CB_Escenario, show the form
''' modally and then read NoEscenario (True when the user cancels) and IndEscenario (the index of
''' the chosen scenario in CB_Escenario, in the order the callers filled it).
''' </summary>
Public Class FormEscenario
    Public NoEscenario As Boolean
    Public IndEscenario As Integer

    Private Sub FormEscenario_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        'El primer escenario se ofrece por defecto
        If Me.Visible AndAlso CB_Escenario.Items.Count > 0 Then CB_Escenario.SelectedIndex = 0
    End Sub

    Private Sub FormEscenario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Cancelar o cerrar la ventana deja el escenario sin elegir
        NoEscenario = Me.DialogResult <> Windows.Forms.DialogResult.OK Or CB_Escenario.SelectedIndex = -1
        IndEscenario = CB_Escenario.SelectedIndex
    End Sub
End Class
