' Shows the splash form, refuses to run when the system culture uses a comma as decimal separator,
' sets the fixed field names and default codes, and opens a project file passed on the command
' line. WaitSeconds pumps window messages while it waits, so the splash can repaint without a
' timer.
Imports System.Data.OleDb
Imports GestorDeDatos
Imports DotSpatial.Data
Imports DotSpatial.Controls
Imports DotSpatial.Symbology
Imports System.Globalization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Esperar el tiempo indicado
    Private Sub WaitSeconds(ByVal nSecs As Double)
        Dim time0 As DateTime, time1 As DateTime
        Dim incr As TimeSpan

        ' Builds a d.hh:mm:ss string, so 0.5 becomes "0.00:00:0.5", half a second; any comma from
        ' ToString is swapped for a dot first.
        incr = TimeSpan.Parse("0.00:00:" & nSecs.ToString.Replace(",", "."))
        time0 = DateTime.Now.Add(incr)
        time1 = DateTime.Now
        ' Busy loop; DoEvents keeps the UI responsive while Load stays blocked.
        Do While time1 < time0
            Application.DoEvents()
            time1 = DateTime.Now
        Loop
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lineaComandos As String
        Start.Show()
        WaitSeconds(0.5)

        ' On a comma culture the form closes before any state is set up.
        If CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
            MsgBox(My.Resources.PuntoDecimal, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Me.Close()
        Else
            ' The name arrays below are filled by index right after this. They are declared
            ' with 5, 2 and 2 elements, one for each field name.
            LimpiarTodo()
            'Los campos de las cuencas, acuíferos y puntos de desague son siempre los mismos
            SCampos_NomCuencas(0) = "CodEscenario"
            SCampos_NomCuencas(1) = "CodElemento"
            SCampos_NomCuencas(2) = "CodTipoElem"
            SCampos_NomCuencas(3) = "NomElem"
            SCampos_NomCuencas(4) = "NumUser"
            SCampos_NomAcuiferos(0) = "cod_acuifero"
            SCampos_NomAcuiferos(1) = "Nombre_acuifero"
            SCampos_NomDesagues(0) = "Cod_puntos_desague"
            SCampos_NomDesagues(1) = "Nombre_puntos_desague"
            Escenario = 1
            CodTipoElemento = 200
            NumUser = 1
            CodMinElem = 100

            ' Quotes are stripped, so a quoted path still matches; a missing or empty argument
            ' just skips opening a project.
            lineaComandos = Command()
            If My.Computer.FileSystem.FileExists(lineaComandos.Replace("""", "")) = True Then
                rutaBD = lineaComandos.Replace("""", "")
                AbrirProyecto()
            End If
            Start.Close()
        End If
    End Sub

End Class
