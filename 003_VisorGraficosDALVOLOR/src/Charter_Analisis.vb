' Lets the user choose an entry from the data reader's titles and a grouping, then rebuilds the
' attached chart, opens a value table, generates a dynamic chart or exports results. AsignarDatos
' and AsignarGrafico must both be set before Charter_Analisis_Load runs. The FromSIMGES and
' FromGESCAL flags choose which group boxes appear and allow the month selector. Changing either
' combo runs MostrarMesHidrologico, which shows that selector only for the pair Mes and Promedio.
Imports GestorDeDatos

Public Class Charter_Analisis
    Private GrafPrincipal As Charter_Grafico
    Private LectorDatos As GestorDeDatos.ControlDatosLib
    Public FromGESCAL As Boolean = False
    Public FromSIMGES As Boolean = False

    Public WriteOnly Property AsignarDatos() As GestorDeDatos.ControlDatosLib
        Set(Value As GestorDeDatos.ControlDatosLib)
            LectorDatos = Value
        End Set
    End Property

    Public WriteOnly Property AsignarGrafico() As Charter_Grafico
        Set(Value As Charter_Grafico)
            GrafPrincipal = Value
            ' Gives the chart a reference back to this control, so each object can reach the
            ' other.
            GrafPrincipal.AsignarAnalisis = Me
        End Set
    End Property

    Public Sub Charter_Analisis_Load()
        Dim NumTitulos As Integer
        CB_Fexas.Items.Clear()

        ' LectorDatos is Nothing until AsignarDatos has been set, and then this line throws.
        NumTitulos = LectorDatos.DameTitulosAcumula.Length
        For n As Integer = 0 To NumTitulos - 1
            CB_Fexas.Items.Add(LectorDatos.DameTitulosAcumula(n))
        Next
        ' Setting these indexes raises SelectedIndexChanged, so FromSIMGES and FromGESCAL must
        ' already be set. A file of code 0 has no period to group by, so the module is disabled.
        If NumTitulos > 0 Then CB_Fexas.SelectedIndex = 0
        Enabled = NumTitulos > 0
        ' This also raises CB_Agrupac's SelectedIndexChanged, so the month selector is
        ' re-evaluated with the final pair of selections.
        CB_Agrupac.SelectedIndex = 0

        If FromSIMGES Then GB_SIMGES.Visible = True
        If FromGESCAL Then GB_Gescal.Visible = True

    End Sub

    Private Sub BT_Mostrar_Click(sender As System.Object, e As System.EventArgs) Handles BT_Mostrar.Click

        ' With no series loaded, only a message is shown and nothing is rebuilt.
        If GrafPrincipal.Chart1.Series.Count = 0 Then
            GrafPrincipal.CambiarMensaje = My.Resources.NoSeriesRepres
        Else
            ' The month index is shifted by one: the first month item (0) passes 1, and a hidden
            ' selector (-1) passes 0.
            GrafPrincipal.CrearNuevoGraf(CB_Fexas.SelectedIndex, CB_Agrupac.SelectedIndex, CB_MesIniAnyoHidro.SelectedIndex + 1)
        End If

    End Sub

    Private Sub BT_Tabla_Click(sender As System.Object, e As System.EventArgs) Handles BT_Tabla.Click
        Dim Formul As Form
        Dim TablaResum As TablaResumen

        If GrafPrincipal.Chart1.Series.Count = 0 Then
            GrafPrincipal.CambiarMensaje = My.Resources.NoSeriesRepres
        Else
            ' The chart is rebuilt with the current selections before the table is attached to it.
            GrafPrincipal.CrearNuevoGraf(CB_Fexas.SelectedIndex, CB_Agrupac.SelectedIndex, CB_MesIniAnyoHidro.SelectedIndex + 1)

            Formul = New Form()
            TablaResum = New TablaResumen()
            TablaResum.AsignarGrafico = GrafPrincipal
            TablaResum.AsignarLectorDatos = LectorDatos

            ' The reader's date code is passed only when both combos are on their first entries;
            ' any other choice passes 0.
            If CB_Fexas.SelectedIndex = 0 And CB_Agrupac.SelectedIndex = 0 Then
                TablaResum.CodigoFecha = LectorDatos.CodFecha
            Else
                TablaResum.CodigoFecha = 0
            End If

            TablaResum.Parent = Formul
            TablaResum.Dock = DockStyle.Fill

            Formul.Width = 935
            Formul.Height = 535
            ' Needs the control to be hosted on a form, or ParentForm is Nothing.
            Formul.Icon = Me.ParentForm.Icon
            Formul.Text = "Tabla de valores"
            Formul.Show()

        End If

    End Sub

    Private Sub BT_GenerarGD_Click(sender As System.Object, e As System.EventArgs) Handles BT_GenerarGD.Click
        BT_GenerarGD.Enabled = False
        BT_GenerarGD.Text = "Generando..."
        ' Lets the disabled state and new text repaint before the blocking call runs.
        Application.DoEvents()

        Try
            LectorDatos.GenerarGD()
        Catch ex As Exception
            ' Any exception is shown as a message, so the button is still restored below.
            MsgBox(ex.Message)
        End Try

        BT_GenerarGD.Text = "Generar Gráfico Dinámico"
        BT_GenerarGD.Enabled = True

    End Sub

    Private Sub BT_Exp_BD_Click(sender As Object, e As System.EventArgs) Handles BT_Exp_BD.Click
        BT_Exp_BD.Text = "Exportando..."
        BT_Exp_BD.Enabled = False

        LectorDatos.ExportarResultsToBD(True, Nothing, True, False)

        BT_Exp_BD.Text = "Exportar a Base de Datos"
        BT_Exp_BD.Enabled = True

    End Sub

    Private Sub CB_Fexas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_Fexas.SelectedIndexChanged
        MostrarMesHidrologico()
    End Sub

    Private Sub MostrarMesHidrologico()

        ' For example, Mes with any grouping other than Promedio hides the selector, as does a
        ' source that is neither SIMGES nor GESCAL.
        If CB_Fexas.SelectedItem = "Mes" And CB_Agrupac.SelectedItem = "Promedio" And (FromSIMGES Or FromGESCAL) Then

            CB_MesIniAnyoHidro.Visible = True
            LB_mes1.Visible = True
            LB_mes2.Visible = True
            LB_mes3.Visible = True


            ' Keeps an earlier month choice; on first display it defaults to the first month.
            If CB_MesIniAnyoHidro.SelectedIndex = -1 Then CB_MesIniAnyoHidro.SelectedIndex = 0
        Else
            CB_MesIniAnyoHidro.Visible = False
            LB_mes1.Visible = False
            LB_mes2.Visible = False
            LB_mes3.Visible = False

            ' Resetting to -1 makes the callers' +1 pass 0.
            CB_MesIniAnyoHidro.SelectedIndex = -1
        End If
    End Sub

    Private Sub CB_Agrupac_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CB_Agrupac.SelectedIndexChanged
        MostrarMesHidrologico()
    End Sub
End Class
