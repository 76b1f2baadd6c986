''' <summary>
''' Statistical summary of the series that the sub-basins use: for each sub-basin and each of its
''' precipitation, ETP and temperature columns, the mean, minimum and maximum of that column over
''' all the rows of the project's series file (APO_ARCHIVOS_SIMULACION rows 3, 4 and 5).
''' </summary>
Public Class ResumenSub

    Private Sub ResumenSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim campos() As String = {"COL_PRECIP", "COL_EVAPO", "COL_TEMP"}
        Dim nombres() As String = {My.Resources.ColumPrecip, My.Resources.ColumETP, My.Resources.ColumTemp}
        Dim series(2) As List(Of Double())
        Dim titulos(2)() As String

        Form1.mcBDA.AbrirBDA()
        Dim dtArchivos As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        Dim dtCuencas As DataTable = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem, APO_CUENCAS.* FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((TAuxEscElem.CodTipoElem)=200)) ORDER BY TAuxEscElem.CodElemento;", False)
        Form1.mcBDA.CerrarBDA()

        'Series de precipitación, ETP y temperatura del proyecto
        For tipo As Integer = 0 To 2
            Dim ruta As String = Form1.RutaProyecto(dtArchivos.Rows(tipo + 3).Item("RUTA").ToString)
            If IO.File.Exists(ruta) Then series(tipo) = LeeSeries(ruta, titulos(tipo))
        Next

        DG_ResumenSub.Rows.Clear()
        For Each fila As DataRow In dtCuencas.Rows
            For tipo As Integer = 0 To 2
                Dim col As Integer = fila(campos(tipo))
                If series(tipo) Is Nothing Then Continue For
                If col < 1 Or col > titulos(tipo).Length Then Continue For
                Dim valores As New List(Of Double)
                For Each valoresFila As Double() In series(tipo)
                    valores.Add(valoresFila(col - 1))
                Next
                If valores.Count = 0 Then Continue For
                DG_ResumenSub.Rows.Add(fila("NomElem"), nombres(tipo), titulos(tipo)(col - 1), Math.Round(valores.Average(), 3), valores.Min(), valores.Max())
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reads a series file (the format LecturaDetallada reads): the titles of its series columns,
    ''' and for each row after &lt;SERIES&gt; the values of those columns, which come after the
    ''' CONFIGTABLA - NUMEROSERIES leading date columns.
    ''' </summary>
    Private Function LeeSeries(ByVal ruta As String, ByRef titulos As String()) As List(Of Double())
        Dim filas As New List(Of Double())
        Dim lineas() As String = IO.File.ReadAllLines(ruta, System.Text.Encoding.Default)
        Dim numSeries, numColumnas As Integer
        Dim enSeries As Boolean = False
        Dim todos() As String = {}

        For i As Integer = 0 To lineas.Length - 1
            Dim campos() As String = lineas(i).Split(New Char() {" "c, Chr(9)}, StringSplitOptions.RemoveEmptyEntries)
            If enSeries Then
                If campos.Length = numColumnas Then
                    Dim valores As New List(Of Double)
                    For j As Integer = Math.Max(numColumnas - numSeries, 0) To numColumnas - 1
                        valores.Add(Val(campos(j)))
                    Next
                    filas.Add(valores.ToArray())
                End If
            ElseIf lineas(i).Trim = "<NUMEROSERIES>" Then
                numSeries = Val(lineas(i + 1))
            ElseIf lineas(i).Trim = "<TITULOS>" Then
                todos = lineas(i + 1).Split(""""c)
            ElseIf lineas(i).Trim = "<CONFIGTABLA>" Then
                numColumnas = Val(lineas(i + 1))
            ElseIf lineas(i).Trim = "<SERIES>" Then
                enSeries = True
            End If
        Next
        'Los títulos están entre comillas: ocupan las posiciones impares de la división
        Dim nombres As New List(Of String)
        For j As Integer = 2 * Math.Max(numColumnas - numSeries, 0) + 1 To todos.Length - 1 Step 2
            nombres.Add(todos(j))
        Next
        titulos = nombres.ToArray()
        Return filas
    End Function
End Class
