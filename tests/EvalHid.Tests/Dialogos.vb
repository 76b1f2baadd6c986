''' <summary>
''' Answers the message boxes that the code under test shows, so that no test waits for a user.
''' The answers are given in order; any box past them is closed with OK.
''' </summary>
Friend Class Dialogos
    Implements IDisposable

    Private ReadOnly reloj As New Timer With {.Interval = 50}
    Private ReadOnly respuestas As Queue(Of DialogResult)
    Private Const Privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    ''' <summary>How many message boxes were answered.</summary>
    Friend Mostrados As Integer
    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Friend ReadOnly Textos As New List(Of String)
    ''' <summary>The file that an open-file dialog is answered with.</summary>
    Friend Archivo As String

    Friend Sub New(ParamArray respuestas() As DialogResult)
        Me.respuestas = New Queue(Of DialogResult)(respuestas)
        AddHandler reloj.Tick, AddressOf Responde
        reloj.Start()
    End Sub

    Private Sub Responde(sender As Object, e As EventArgs)
        For Each caja As Form In Application.OpenForms.Cast(Of Form).ToList()
            If caja.Modal AndAlso caja.GetType().Name = "MessageBoxForm" Then
                Mostrados += 1
                Textos.Add(caja.GetType().GetField("msgbox_text", Privado).GetValue(caja))
                caja.DialogResult = If(respuestas.Count > 0, respuestas.Dequeue(), DialogResult.OK)
            ElseIf caja.Modal AndAlso caja.GetType().Name = "DialogForm" AndAlso Archivo IsNot Nothing Then
                ' Mono's file dialog: the name is typed in its file name box and Open is pressed.
                Dim dialogo As Object = caja.GetType().GetField("owner", Privado).GetValue(caja)
                CType(GetType(FileDialog).GetField("fileNameComboBox", Privado).GetValue(dialogo), ComboBox).Text = Archivo
                CType(GetType(FileDialog).GetField("openSaveButton", Privado).GetValue(dialogo), Button).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
