' Sets the UI language at startup from the saved setting, or on first run picks Spanish for a
' Spanish system UI culture and English otherwise, then stores that choice.
Imports System.Globalization
Imports System.Threading

Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
            If My.Settings.Idioma = "" Then
                My.Settings.Idioma = "es"
                ' A Spanish system culture is left unchanged, since it already matches "es".
                If Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName <> "es" Then
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
                    My.Settings.Idioma = "en"
                End If
            Else
                Thread.CurrentThread.CurrentUICulture = New CultureInfo(My.Settings.Idioma)
            End If
            ' The base call still runs the normal startup.
            Return MyBase.OnInitialize(commandLineArgs)
        End Function
    End Class
End Namespace
