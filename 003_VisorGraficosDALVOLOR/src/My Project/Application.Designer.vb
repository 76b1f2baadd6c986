Namespace My

    ''' <summary>
    ''' The start of eGraf: the main window is Form1, and the program ends when it closes.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Visor_Graficos_DALVOLOR.Form1
        End Sub
    End Class

End Namespace
