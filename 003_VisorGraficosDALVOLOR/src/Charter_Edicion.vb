''' <summary>
''' Edits the name, chart type, line or marker style, Y axis and colour of the series picked in
''' CB_Series through EditarSerie, or deletes it through BorrarSerie. CB_Series lists the chart's
''' series in Chart1.Series order.
''' </summary>
Public Class Charter_Edicion
    Private GrafPrincipal As Charter_Grafico
    ' The SeriesChartType, ChartDashStyle and MarkerStyle numbers that EditarSerie takes, in the
    ' order of the TipoGrafico, TipoLinea and TipoPuntos names shown in the lists.
    Private ReadOnly Tipos As SeriesChartType() = {SeriesChartType.Point, SeriesChartType.Line, SeriesChartType.Spline, SeriesChartType.Bar, SeriesChartType.Column}
    Private ReadOnly Lineas As ChartDashStyle() = {ChartDashStyle.Solid, ChartDashStyle.Dash, ChartDashStyle.DashDot, ChartDashStyle.DashDotDot, ChartDashStyle.Dot}
    Private ReadOnly Puntos As MarkerStyle() = {MarkerStyle.Circle, MarkerStyle.Cross, MarkerStyle.Diamond, MarkerStyle.Square, MarkerStyle.Star10, MarkerStyle.Star4, MarkerStyle.Star5, MarkerStyle.Star6, MarkerStyle.Triangle}

    ''' <summary>
    ''' Registers this control back on the chart, as Charter_Add does.
    ''' </summary>
    WriteOnly Property AsignarGrafico() As Charter_Grafico
        Set(ByVal value As Charter_Grafico)
            GrafPrincipal = value
            GrafPrincipal.AsignarEdicion = Me
        End Set
    End Property

    Public Sub Charter_Edicion_Load()
        CB_Tipo.Items.Clear()
        CB_Tipo.Items.AddRange([Enum].GetNames(GetType(Charter_Grafico.TipoGrafico)))
        CargaCBSeries()
        PuestaEnBlanco()
    End Sub

    Public Sub CargaCBSeries()
        CB_Series.Items.Clear()
        For Each s As Series In GrafPrincipal.Chart1.Series
            CB_Series.Items.Add(s.Name)
        Next
    End Sub

    Public Sub PuestaEnBlanco()
        TB_Nombre.Text = ""
        CB_Tipo.SelectedIndex = -1
        CB_Estilo.Items.Clear()
        CB_Eje.SelectedIndex = -1
        BT_Color.BackColor = SystemColors.Control
    End Sub

    Private Sub CB_Series_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Series.SelectedIndexChanged
        If CB_Series.SelectedIndex = -1 Then Exit Sub
        Dim Serie As Series = GrafPrincipal.Chart1.Series(CB_Series.SelectedIndex)
        TB_Nombre.Text = Serie.Name
        ' A type outside the list, such as the stacked areas of code -14, leaves it unselected.
        CB_Tipo.SelectedIndex = Array.IndexOf(Tipos, Serie.ChartType)
        If Serie.ChartType = SeriesChartType.Point Then
            CB_Estilo.SelectedIndex = Array.IndexOf(Puntos, Serie.MarkerStyle)
        ElseIf Serie.ChartType = SeriesChartType.Line Then
            CB_Estilo.SelectedIndex = Array.IndexOf(Lineas, Serie.BorderDashStyle)
        End If
        CB_Eje.SelectedIndex = Serie.YAxisType
        GrafPrincipal.Chart1.ApplyPaletteColors()
        BT_Color.BackColor = Serie.Color
    End Sub

    ''' <summary>
    ''' Points take a marker style and lines a dash style; the other types take none.
    ''' </summary>
    Private Sub CB_Tipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Tipo.SelectedIndexChanged
        CB_Estilo.Items.Clear()
        If CB_Tipo.SelectedIndex = Charter_Grafico.TipoGrafico.Punto Then CB_Estilo.Items.AddRange([Enum].GetNames(GetType(Charter_Grafico.TipoPuntos)))
        If CB_Tipo.SelectedIndex = Charter_Grafico.TipoGrafico.Linea Then CB_Estilo.Items.AddRange([Enum].GetNames(GetType(Charter_Grafico.TipoLinea)))
    End Sub

    Private Sub BT_Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Color.Click
        Using Dialogo As New ColorDialog With {.Color = BT_Color.BackColor}
            If Dialogo.ShowDialog() = DialogResult.OK Then BT_Color.BackColor = Dialogo.Color
        End Using
    End Sub

    Private Sub BT_Aplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Aplicar.Click
        If CB_Series.SelectedIndex = -1 Or CB_Tipo.SelectedIndex = -1 Or TB_Nombre.Text = "" Then Exit Sub
        Dim Indice As Integer = CB_Series.SelectedIndex
        Dim Estilo As Integer = 0
        If CB_Tipo.SelectedIndex = Charter_Grafico.TipoGrafico.Punto And CB_Estilo.SelectedIndex >= 0 Then Estilo = Puntos(CB_Estilo.SelectedIndex)
        If CB_Tipo.SelectedIndex = Charter_Grafico.TipoGrafico.Linea And CB_Estilo.SelectedIndex >= 0 Then Estilo = Lineas(CB_Estilo.SelectedIndex)
        GrafPrincipal.EditarSerie(TB_Nombre.Text, Tipos(CB_Tipo.SelectedIndex), Math.Max(CB_Eje.SelectedIndex, 0), BT_Color.BackColor, Estilo, Indice)
        CargaCBSeries()
        CB_Series.SelectedIndex = Indice
    End Sub

    Private Sub BT_Borrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Borrar.Click
        If CB_Series.SelectedIndex = -1 Then Exit Sub
        GrafPrincipal.BorrarSerie(CB_Series.SelectedIndex)
    End Sub
End Class
