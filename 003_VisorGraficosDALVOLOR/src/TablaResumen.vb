''' <summary>
''' The table of values: one row per X value and one column per chart series, built from the
''' points the chart shows when the control is first shown. Series with other X values, such as
''' observed ones, fill the rows they share and add the rest.
''' </summary>
Public Class TablaResumen
    Private GrafPrincipal As Charter_Grafico
    Private LectorDatos As GestorDeDatos.ControlDatosLib

    ''' <summary>
    ''' The date code of the results file, or 0 when the chart shows grouped values; it fixes how
    ''' dates are written in the first column.
    ''' </summary>
    Public Property CodigoFecha As Integer

    WriteOnly Property AsignarGrafico() As Charter_Grafico
        Set(ByVal value As Charter_Grafico)
            GrafPrincipal = value
        End Set
    End Property

    WriteOnly Property AsignarLectorDatos() As GestorDeDatos.ControlDatosLib
        Set(ByVal value As GestorDeDatos.ControlDatosLib)
            LectorDatos = value
        End Set
    End Property

    Private Sub TablaResumen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Tabla As New DataTable
        If LectorDatos.DameTituloEjeX <> "" Then
            Tabla.Columns.Add(LectorDatos.DameTituloEjeX)
        Else
            Tabla.Columns.Add("X")
        End If
        Dim Filas As New Dictionary(Of String, DataRow)
        For Each Serie As Series In GrafPrincipal.Chart1.Series
            Dim Columna As DataColumn = Tabla.Columns.Add(Serie.Name, GetType(Double))
            ' An X repeated within a series, as code 0's "Valor Promedio", takes a row each time.
            Dim Veces As New Dictionary(Of String, Integer)
            For Each Punto As DataPoint In Serie.Points
                Dim X As String = TextoX(Serie, Punto)
                If Veces.ContainsKey(X) Then
                    Veces(X) = Veces(X) + 1
                Else
                    Veces(X) = 0
                End If
                Dim Clave As String = X & vbTab & Veces(X)
                If Not Filas.ContainsKey(Clave) Then
                    Filas(Clave) = Tabla.Rows.Add(X)
                End If
                Filas(Clave)(Columna) = Punto.YValues(0)
            Next
        Next
        DGV_Tabla.DataSource = Tabla
    End Sub

    ''' <summary>
    ''' Daily codes write the day, yearly ones the year and other negative codes the month. Grouped
    ''' values use the format of the chart's X axis, and text X values stay as they are.
    ''' </summary>
    Private Function TextoX(ByVal Serie As Series, ByVal Punto As DataPoint) As String
        If Punto.AxisLabel <> "" Then Return Punto.AxisLabel
        If Serie.XValueType <> ChartValueType.DateTime Then Return Punto.XValue.ToString()
        Dim Formato As String = GrafPrincipal.Chart1.ChartAreas(0).AxisX.LabelStyle.Format
        Select Case CodigoFecha
            Case -3 : Formato = "dd/MM/yyyy"
            Case -1 : Formato = "yyyy"
            Case Is < 0 : Formato = "MM/yyyy"
        End Select
        Return Date.FromOADate(Punto.XValue).ToString(Formato)
    End Function
End Class
