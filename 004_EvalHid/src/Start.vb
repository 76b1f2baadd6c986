''' <summary>
''' Splash window that Form1_Load shows while the program starts. Its art is a blank placeholder.
''' </summary>
Public Class Start

End Class
