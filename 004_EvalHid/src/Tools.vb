''' <summary>
''' The project's series files, offered by InfoCuencas when no precipitation or ETP file is loaded:
''' it shows the precipitation and ETP files (APO_ARCHIVOS_SIMULACION rows 3 and 4) and lets the
''' user choose one, which is stored in the project and read as on opening.
''' </summary>
Public Class Tools

    Private Sub Tools_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MuestraArchivos()
    End Sub

    Private Sub MuestraArchivos()
        Form1.mcBDA.AbrirBDA()
        Dim dt As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        Form1.mcBDA.CerrarBDA()
        TB_Precip.Text = dt.Rows(3).Item("RUTA").ToString
        TB_ETP.Text = dt.Rows(4).Item("RUTA").ToString
    End Sub

    Private Sub BT_Precip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Precip.Click
        CargaArchivo(1)
    End Sub

    Private Sub BT_ETP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ETP.Click
        CargaArchivo(2)
    End Sub

    Private Sub CargaArchivo(ByVal tipo As Integer)
        Dim ruta As String = Form1.PideArchivoSeries(tipo)
        If ruta <> "" Then
            Form1.CargaArchivoSeries(ruta, tipo)
            MuestraArchivos()
        End If
    End Sub
End Class
