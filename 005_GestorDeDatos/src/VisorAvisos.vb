''' <summary>
''' Progress notice shown in the borderless form of ControlDatosLib while the export or the GD
''' chart runs on the UI thread.
''' </summary>
Public Class VisorAvisos

    ''' <summary>
    ''' Pending window messages are handled here so the notice and its text are painted at once,
    ''' because the work that follows keeps the message loop busy.
    ''' </summary>
    Public WriteOnly Property MensajeLabel() As String
        Set(ByVal value As String)
            LB_Mensaje.Text = value
            Application.DoEvents()
        End Set
    End Property

End Class
