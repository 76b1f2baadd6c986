''' <summary>
''' The chart title, the axis titles and the zoom buttons.
''' </summary>
Public Class Charter_Opciones
    Private GrafPrincipal As Charter_Grafico

    ''' <summary>
    ''' Registers this control back on the chart, as Charter_Add does.
    ''' </summary>
    WriteOnly Property AsignarGrafico() As Charter_Grafico
        Set(ByVal value As Charter_Grafico)
            GrafPrincipal = value
            GrafPrincipal.AsignarDisenyo = Me
        End Set
    End Property

    ''' <summary>
    ''' Shows the titles the chart has. An empty chart title keeps the text that LimpiarGrafico
    ''' proposed, the title of the results file.
    ''' </summary>
    Public Sub Charter_Opciones_Load()
        If GrafPrincipal.TítuloPrincipal <> "" Then TB_Titulo.Text = GrafPrincipal.TítuloPrincipal
        TB_X.Text = GrafPrincipal.TituloEjeX
        TB_Y.Text = GrafPrincipal.TituloEjeY
        BT_ZoomIn.Visible = True
        BT_ZoomOut.Visible = True
    End Sub

    Private Sub BT_Aplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Aplicar.Click
        GrafPrincipal.TítuloPrincipal = TB_Titulo.Text
        GrafPrincipal.TituloEjeX = TB_X.Text
        GrafPrincipal.TituloEjeY = TB_Y.Text
    End Sub

    Private Sub BT_ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ZoomIn.Click
        GrafPrincipal.ZoomIn()
    End Sub

    Private Sub BT_ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ZoomOut.Click
        GrafPrincipal.ZoomOut()
    End Sub
End Class
