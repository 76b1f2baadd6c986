''' <summary>
''' Lists the series of the observed file (ARCHIVO2) and adds the one picked to the chart. Observed
''' series follow the simulated ones in the reader, so series k has result index
''' MatrixValores.GetLength(0) + k, which AnyadirSerie draws as points.
''' </summary>
Public Class Charter_Observados
    Private GrafPrincipal As Charter_Grafico
    Private LectorDatos As ControlDatosLib

    ''' <summary>
    ''' Registers this control back on the chart, as Charter_Add does.
    ''' </summary>
    WriteOnly Property AsignarGrafico() As Charter_Grafico
        Set(ByVal value As Charter_Grafico)
            GrafPrincipal = value
            GrafPrincipal.AsignarObservados = Me
        End Set
    End Property

    WriteOnly Property AsignarDatos() As ControlDatosLib
        Set(ByVal value As ControlDatosLib)
            LectorDatos = value
        End Set
    End Property

    ''' <summary>
    ''' One entry per observed series: its names on every level, joined as Charter_Add does.
    ''' </summary>
    Public Sub Charter_Observados_Load()
        LB_Observados.Items.Clear()
        For Each Fila As DataRow In LectorDatos.DameContenidoDespleg_obs.Rows
            LB_Observados.Items.Add(String.Join(" - ", Fila.ItemArray))
        Next
        If LB_Observados.Items.Count > 0 Then LB_Observados.SelectedIndex = 0
    End Sub

    Private Sub BT_Anyadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Anyadir.Click
        If LB_Observados.SelectedIndex = -1 Then Exit Sub
        GrafPrincipal.AnyadirSerie(LB_Observados.SelectedItem, LectorDatos.MatrixValores.GetLength(0) + LB_Observados.SelectedIndex)
    End Sub
End Class
