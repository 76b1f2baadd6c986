''' <summary>
''' Answers the message boxes that the code under test shows, so that no test waits for a user.
''' The answers are given in order; any box past them is closed with OK.
''' </summary>
Friend Class Dialogos
    Implements IDisposable

    Private ReadOnly reloj As New Timer With {.Interval = 50}
    Private ReadOnly respuestas As Queue(Of DialogResult)
    ''' <summary>How many message boxes were answered.</summary>
    Friend Mostrados As Integer

    Friend Sub New(ParamArray respuestas() As DialogResult)
        Me.respuestas = New Queue(Of DialogResult)(respuestas)
        AddHandler reloj.Tick, AddressOf Responde
        reloj.Start()
    End Sub

    Private Sub Responde(sender As Object, e As EventArgs)
        For Each caja As Form In Application.OpenForms.Cast(Of Form).ToList()
            If caja.Modal AndAlso caja.GetType().Name = "MessageBoxForm" Then
                Mostrados += 1
                caja.DialogResult = If(respuestas.Count > 0, respuestas.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
