' Stand-in for the Chart control of System.Windows.Forms.DataVisualization, which Mono ships as a
' stub that throws and draws nothing. It keeps series, points, axes, legend and titles, paints
' plain lines, points, columns and areas with axes and a legend, and answers HitTest, zoom,
' SaveImage, the Serializer and ExportSeriesValues from what it holds. Only the members eGraf
' calls are here.

Public Class Chart
    Inherits Control
    Implements ISupportInitialize

    Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
    Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)
    Public ReadOnly Property Titles As New ChartNamedElementCollection(Of Title)
    Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)
    Public ReadOnly Property Serializer As New ChartSerializer With {.Chart = Me}
    Public ReadOnly Property DataManipulator As New DataManipulator With {.Chart = Me}
    Public ReadOnly Property Printing As New PrintingManager With {.Chart = Me}

    Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)
    Public Event AxisScrollBarClicked As EventHandler(Of ScrollBarEventArgs)

    ''' <summary>
    ''' The plot area of the last drawing, in pixels.
    ''' </summary>
    Friend AreaDibujo As RectangleF
    Private zonas As New List(Of KeyValuePair(Of RectangleF, HitTestResult))
    Private lineas As New List(Of KeyValuePair(Of Series, PointF()))
    Private aviso As New ToolTip
    Private textoAviso As String = ""
    Private firma As String = ""
    Private Shared ReadOnly Paleta As Color() = {Color.RoyalBlue, Color.Orange, Color.Firebrick, Color.SeaGreen,
        Color.MediumPurple, Color.SaddleBrown, Color.Teal, Color.Gray, Color.Goldenrod, Color.DeepPink}

    Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.White
        ChartAreas.Chart = Me
        Series.Chart = Me
        Titles.Chart = Me
        Legends.Chart = Me
        AddHandler Application.Idle, AddressOf Ocioso
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        RemoveHandler Application.Idle, AddressOf Ocioso
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Elements don't tell the chart when they change, so each time the program goes idle the
    ''' chart compares a summary of what it shows with the last one and repaints if they differ.
    ''' </summary>
    Private Sub Ocioso(ByVal sender As Object, ByVal e As EventArgs)
        Dim resumen As New Text.StringBuilder(BackColor.ToArgb() & "|")
        For Each s As Series In Series
            resumen.Append(String.Join(",", s.Name, s.ChartType, ColorDe(s).ToArgb(), s.MarkerStyle, s.MarkerBorderColor.ToArgb(), s.BorderDashStyle, s.BorderWidth, s.YAxisType, s.Enabled, s.IsVisibleInLegend, s.Points.Count, "|"))
            If s.Points.Count > 0 Then resumen.Append(String.Join(",", PosicionX(s, 0), s.Points(0).AxisLabel, s.Points(0).YValues(0), PosicionX(s, s.Points.Count - 1), s.Points(s.Points.Count - 1).YValues(0), "|"))
        Next
        For Each t As Title In Titles
            resumen.Append(t.Text & "|")
        Next
        For Each l As Legend In Legends
            resumen.Append(l.CustomItems.Count & "," & l.LegendItemOrder & "|")
        Next
        For Each a As ChartArea In ChartAreas
            For Each eje In {a.AxisX, a.AxisY, a.AxisX2, a.AxisY2}
                resumen.Append(String.Join(",", eje.Title, eje.Limite(0), eje.Limite(1), eje.ScaleView.Size, eje.ScaleView.Position, eje.LabelStyle.Format, eje.IntervalType, a.BackColor.ToArgb(), "|"))
            Next
        Next
        If resumen.ToString() <> firma Then
            firma = resumen.ToString()
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing here, whereas the real Chart uses the BeginInit and EndInit pair to mark the
    ''' stretch in which its settings are being initialised.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>
    ''' Gives each series without a colour the palette colour it is drawn with.
    ''' </summary>
    Public Sub ApplyPaletteColors()
        ' The colours come from a fixed ten-colour list, taken in series order and repeating after
        ' the tenth. The real Chart takes them from the palette chosen in its Palette property.
        For i = 0 To Series.Count - 1
            Series(i).Color = ColorDe(Series(i))
        Next
    End Sub

    Private Function ColorDe(ByVal s As Series) As Color
        If s.Color.IsEmpty Then Return Paleta(Math.Max(Series.IndexOf(s), 0) Mod Paleta.Length)
        Return s.Color
    End Function

    ''' <summary>
    ''' A point with a text X, or of a series whose X values are all 0, stands at its position,
    ''' 1 to N; any other at its X value.
    ''' </summary>
    Friend Function PosicionX(ByVal s As Series, ByVal i As Integer) As Double
        If s.Points(i).AxisLabel <> "" Or (s.Points(0).XValue = 0 And s.Points(s.Points.Count - 1).XValue = 0) Then Return i + 1
        Return s.Points(i).XValue
    End Function

    ''' <summary>
    ''' A round step (1, 2 or 5 times a power of ten) that cuts rango into about n parts.
    ''' </summary>
    Friend Shared Function Paso(ByVal rango As Double, ByVal n As Integer) As Double
        Dim bruto As Double = Math.Abs(rango) / Math.Max(n, 1)
        If bruto <= 0 Or Double.IsNaN(bruto) Or Double.IsInfinity(bruto) Then Return 1
        Dim magnitud As Double = 10 ^ Math.Floor(Math.Log10(bruto))
        For Each f In {1, 2, 5}
            If f * magnitud >= bruto Then Return f * magnitud
        Next
        Return 10 * magnitud
    End Function

    Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As HitTestResult
        For i = zonas.Count - 1 To 0 Step -1
            If zonas(i).Key.Contains(x, y) Then Return zonas(i).Value
        Next
        For Each linea In lineas
            For i = 0 To linea.Value.Length - 2
                If Distancia(New PointF(x, y), linea.Value(i), linea.Value(i + 1)) <= 4 Then
                    Dim cerca As Integer = If(Math.Abs(x - linea.Value(i).X) <= Math.Abs(x - linea.Value(i + 1).X), i, i + 1)
                    Return New HitTestResult With {.ChartElementType = ChartElementType.DataPoint, .Series = linea.Key, .PointIndex = cerca}
                End If
            Next
        Next
        Return New HitTestResult
    End Function

    Private Shared Function Distancia(ByVal p As PointF, ByVal a As PointF, ByVal b As PointF) As Double
        Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
        Dim t As Double = 0
        If dx <> 0 Or dy <> 0 Then t = Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / (dx * dx + dy * dy)))
        Return Math.Sqrt((a.X + t * dx - p.X) ^ 2 + (a.Y + t * dy - p.Y) ^ 2)
    End Function

    Public Sub SaveImage(ByVal imageFileName As String, ByVal format As Imaging.ImageFormat)
        Using imagen As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
            Using g As Graphics = Graphics.FromImage(imagen)
                g.Clear(If(BackColor.A = 0, Color.White, BackColor))
                Dibujar(g, New Rectangle(0, 0, imagen.Width, imagen.Height))
            End Using
            ' GDI+ here has no metafile encoder, so a metafile request is written as PNG.
            imagen.Save(imageFileName, If(format.Equals(Imaging.ImageFormat.Emf), Imaging.ImageFormat.Png, format))
        End Using
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dibujar(e.Graphics, ClientRectangle)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If HitTest(e.X, e.Y).ChartElementType = ChartElementType.ScrollBarZoomReset Then
            Dim args As New ScrollBarEventArgs With {.ButtonType = ScrollBarButtonType.ZoomReset}
            RaiseEvent AxisScrollBarClicked(Me, args)
            If Not args.IsHandled Then
                ' A reset here returns all four axes of the first area to their full views. The
                ' zoom-reset button of the real Chart belongs to one axis's scroll bar and resets
                ' only that axis.
                For Each eje In {ChartAreas(0).AxisX, ChartAreas(0).AxisY, ChartAreas(0).AxisX2, ChartAreas(0).AxisY2}
                    eje.ScaleView.ZoomReset()
                Next
            End If
            Invalidate()
        End If
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Over a point with a tooltip, GetToolTipText may replace the "#VALX - #VALY" text shown.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim r As HitTestResult = HitTest(e.X, e.Y)
        Dim texto As String = ""
        If r.ChartElementType = ChartElementType.DataPoint AndAlso r.Series.ToolTip <> "" Then
            Dim p As DataPoint = r.Series.Points(r.PointIndex)
            Dim args As New ToolTipEventArgs With {.HitTestResult = r,
                .Text = r.Series.ToolTip.Replace("#VALX", TextoX(r.Series, p)).Replace("#VALY", p.YValues(0).ToString())}
            RaiseEvent GetToolTipText(Me, args)
            texto = args.Text
        End If
        If texto <> textoAviso Then
            textoAviso = texto
            aviso.SetToolTip(Me, texto)
        End If
    End Sub

    Friend Shared Function TextoX(ByVal s As Series, ByVal p As DataPoint) As String
        If p.AxisLabel <> "" Then Return p.AxisLabel
        If s.XValueType = ChartValueType.DateTime Then Return Date.FromOADate(p.XValue).ToShortDateString()
        Return p.XValue.ToString()
    End Function

    ''' <summary>
    ''' Draws titles, legend, axes and series into marco, and keeps the places that HitTest
    ''' answers from.
    ''' </summary>
    Friend Sub Dibujar(ByVal g As Graphics, ByVal marco As Rectangle)
        zonas.Clear()
        lineas.Clear()
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim r As RectangleF = marco
        Dim centrado As New StringFormat With {.Alignment = StringAlignment.Center}
        For Each t As Title In Titles
            Dim alto As Single = g.MeasureString(t.Text, t.Font, CInt(r.Width)).Height + 4
            ' Titles are always drawn in black, centred at the top. The real Chart draws each
            ' title in its own ForeColor, with its own alignment and docking.
            g.DrawString(t.Text, t.Font, Brushes.Black, New RectangleF(r.X, r.Y + 4, r.Width, alto), centrado)
            r = New RectangleF(r.X, r.Y + alto + 4, r.Width, r.Height - alto - 4)
        Next
        ' Only the first legend is drawn, and always centred below the plot. In the real Chart
        ' every legend is drawn, and a legend docks on the right by default.
        If Legends.Count > 0 Then r = DibujarLeyenda(g, r, Legends(0))
        If ChartAreas.Count = 0 Then Exit Sub
        ' Only the first chart area is laid out and drawn, so series placed in any other area do
        ' not appear. The real Chart draws every area it holds.
        Dim area As ChartArea = ChartAreas(0)

        ' Labels of the three axes first, since their sizes fix the margins of the plot area.
        Dim hayY2 As Boolean = False
        For Each s As Series In Series
            If s.Enabled And s.YAxisType = AxisType.Secondary Then hayY2 = True
        Next
        ' AxisX2 is neither drawn nor used to place points, and a series' XAxisType is never read,
        ' so a series set to the secondary X axis is still placed on AxisX.
        Dim vx As Double() = area.AxisX.Vista(), vy As Double() = area.AxisY.Vista(), vy2 As Double() = area.AxisY2.Vista()
        Dim marcasY As List(Of KeyValuePair(Of Double, String)) = MarcasNumero(vy, r.Height / 40, area.AxisY.LabelStyle.Format)
        Dim marcasY2 As List(Of KeyValuePair(Of Double, String)) = MarcasNumero(vy2, r.Height / 40, area.AxisY2.LabelStyle.Format)
        Dim marcasX As List(Of KeyValuePair(Of Double, String)) = MarcasEjeX(area, vx, r.Width / 45)
        Dim altoTexto As Single = Font.GetHeight(g)
        Dim izq As Single = AnchoMarcas(g, marcasY) + 8 + If(area.AxisY.Title <> "", altoTexto + 4, 0)
        Dim der As Single = If(hayY2, AnchoMarcas(g, marcasY2) + 8 + If(area.AxisY2.Title <> "", altoTexto + 4, 0), 20)
        Dim angulo As Double = area.AxisX.LabelStyle.Angle * Math.PI / 180
        ' A slanted first X label reaches left of the plot area.
        If marcasX.Count > 0 And angulo < 0 Then izq = Math.Max(izq, CSng(g.MeasureString(marcasX(0).Value, Font).Width * Math.Cos(angulo)) + 4)
        Dim abajo As Single = CSng(AnchoMarcas(g, marcasX) * Math.Abs(Math.Sin(angulo)) + altoTexto * 2 * Math.Abs(Math.Cos(angulo))) + 8 + If(area.AxisX.Title <> "", altoTexto + 4, 0)
        Dim p As New RectangleF(r.X + izq, r.Y + 10, Math.Max(r.Width - izq - der, 10), Math.Max(r.Height - 10 - abajo, 10))
        AreaDibujo = p
        If Not area.BackColor.IsEmpty Then g.FillRectangle(New SolidBrush(area.BackColor), p)

        Using rejillaX As New Pen(area.AxisX.MajorGrid.LineColor) With {.DashStyle = Trazo(area.AxisX.MajorGrid.LineDashStyle)},
              rejillaY As New Pen(area.AxisY.MajorGrid.LineColor) With {.DashStyle = Trazo(area.AxisY.MajorGrid.LineDashStyle)}
            For Each m In marcasY
                Dim y As Single = PixelY(m.Key, vy, p)
                If area.AxisY.MajorGrid.Enabled Then g.DrawLine(rejillaY, p.Left, y, p.Right, y)
                g.DrawString(m.Value, Font, Brushes.Black, p.Left - 4 - g.MeasureString(m.Value, Font).Width, y - altoTexto / 2)
            Next
            For Each m In marcasY2
                If Not hayY2 Then Exit For
                Dim y As Single = PixelY(m.Key, vy2, p)
                g.DrawString(m.Value, Font, Brushes.Black, p.Right + 4, y - altoTexto / 2)
            Next
            For Each m In marcasX
                Dim x As Single = PixelX(m.Key, vx, p)
                If area.AxisX.MajorGrid.Enabled Then g.DrawLine(rejillaX, x, p.Top, x, p.Bottom)
                Dim estado As GraphicsState = g.Save()
                g.TranslateTransform(x, p.Bottom + 4)
                g.RotateTransform(area.AxisX.LabelStyle.Angle)
                Dim ancho As Single = g.MeasureString(m.Value, Font).Width
                g.DrawString(m.Value, Font, Brushes.Black, If(area.AxisX.LabelStyle.Angle < 0, -ancho, -ancho / 2), 0)
                g.Restore(estado)
            Next
        End Using
        g.DrawLine(New Pen(area.AxisX.LineColor), p.Left, p.Bottom, p.Right, p.Bottom)
        g.DrawLine(New Pen(area.AxisY.LineColor), p.Left, p.Top, p.Left, p.Bottom)
        If hayY2 Then g.DrawLine(New Pen(area.AxisY2.LineColor), p.Right, p.Top, p.Right, p.Bottom)

        ' Axis titles: X below its labels, Y turned to read upwards, Y2 on the right.
        If area.AxisX.Title <> "" Then g.DrawString(area.AxisX.Title, area.AxisX.TitleFont, Brushes.Black, New RectangleF(p.Left, r.Bottom - altoTexto - 4, p.Width, altoTexto + 4), centrado)
        For Each eje In {area.AxisY, area.AxisY2}
            If eje.Title = "" Or (eje Is area.AxisY2 And Not hayY2) Then Continue For
            Dim estado As GraphicsState = g.Save()
            g.TranslateTransform(If(eje Is area.AxisY, r.Left + 2, r.Right - altoTexto - 2), p.Top + p.Height / 2)
            g.RotateTransform(If(eje Is area.AxisY, -90, 90))
            g.DrawString(eje.Title, eje.TitleFont, Brushes.Black, -g.MeasureString(eje.Title, eje.TitleFont).Width / 2, If(eje Is area.AxisY, 0, -altoTexto))
            g.Restore(estado)
        Next

        g.SetClip(p)
        DibujarSeries(g, area, p, vx)
        g.ResetClip()

        ' While zoomed, a small button under the axes resets the view.
        If area.AxisX.ScaleView.IsZoomed() Or area.AxisY.ScaleView.IsZoomed() Then
            Dim boton As New RectangleF(p.Left - 14, p.Bottom + 2, 12, 12)
            g.FillRectangle(Brushes.LightGray, boton)
            g.DrawRectangle(Pens.DimGray, boton.X, boton.Y, boton.Width, boton.Height)
            g.DrawLine(Pens.Black, boton.Left + 3, boton.Top + 6, boton.Right - 3, boton.Top + 6)
            zonas.Add(New KeyValuePair(Of RectangleF, HitTestResult)(boton, New HitTestResult With {.ChartElementType = ChartElementType.ScrollBarZoomReset}))
        End If
    End Sub

    Private Sub DibujarSeries(ByVal g As Graphics, ByVal area As ChartArea, ByVal p As RectangleF, ByVal vx As Double())
        Dim columnas As New List(Of Series)
        For Each s As Series In Series
            If s.Enabled And (s.ChartType = SeriesChartType.Column Or s.ChartType = SeriesChartType.Bar Or s.ChartType = SeriesChartType.StackedColumn100) Then columnas.Add(s)
        Next
        Dim pila As New Dictionary(Of Integer, Double)
        For Each s As Series In Series
            If Not s.Enabled Or s.Points.Count = 0 Then Continue For
            Dim vy As Double() = If(s.YAxisType = AxisType.Secondary, area.AxisY2, area.AxisY).Vista()
            Dim color As Color = ColorDe(s)
            Dim puntos(s.Points.Count - 1) As PointF
            For i = 0 To s.Points.Count - 1
                puntos(i) = New PointF(PixelX(PosicionX(s, i), vx, p), PixelY(s.Points(i).YValues(0), vy, p))
            Next
            Using lapiz As New Pen(color, s.BorderWidth) With {.DashStyle = Trazo(s.BorderDashStyle)}, relleno As New SolidBrush(color)
                Select Case s.ChartType
                    Case SeriesChartType.Line, SeriesChartType.Spline
                        If puntos.Length > 1 Then
                            If s.ChartType = SeriesChartType.Line Then g.DrawLines(lapiz, puntos) Else g.DrawCurve(lapiz, puntos)
                            lineas.Add(New KeyValuePair(Of Series, PointF())(s, puntos))
                        End If
                    Case SeriesChartType.StackedArea
                        Dim contorno As New List(Of PointF)
                        Dim base As New List(Of PointF)
                        For i = 0 To puntos.Length - 1
                            Dim debajo As Double = If(pila.ContainsKey(i), pila(i), 0)
                            pila(i) = debajo + s.Points(i).YValues(0)
                            puntos(i).Y = PixelY(pila(i), vy, p)
                            contorno.Add(puntos(i))
                            base.Insert(0, New PointF(puntos(i).X, PixelY(debajo, vy, p)))
                        Next
                        contorno.AddRange(base)
                        g.FillPolygon(relleno, contorno.ToArray())
                    Case SeriesChartType.Point
                    ' Every chart type not handled above is drawn as upright columns side by side,
                    ' Bar and StackedColumn100 included. The real Chart draws Bar as horizontal
                    ' bars and stacks StackedColumn100 to 100 %.
                    Case Else
                        ' Columns share the gap between two X positions, side by side.
                        Dim hueco As Single = If(puntos.Length > 1, Math.Abs(puntos(1).X - puntos(0).X), p.Width / 4)
                        Dim ancho As Single = hueco * 0.8F / columnas.Count
                        Dim cero As Single = PixelY(Math.Max(vy(0), Math.Min(0, vy(1))), vy, p)
                        For i = 0 To puntos.Length - 1
                            Dim rect As New RectangleF(puntos(i).X - hueco * 0.4F + ancho * columnas.IndexOf(s), Math.Min(puntos(i).Y, cero), ancho, Math.Abs(cero - puntos(i).Y))
                            g.FillRectangle(relleno, rect)
                            zonas.Add(New KeyValuePair(Of RectangleF, HitTestResult)(rect, New HitTestResult With {.ChartElementType = ChartElementType.DataPoint, .Series = s, .PointIndex = i}))
                        Next
                End Select
            End Using
            Dim marca As MarkerStyle = If(s.ChartType = SeriesChartType.Point And s.MarkerStyle = MarkerStyle.None, MarkerStyle.Circle, s.MarkerStyle)
            For i = 0 To puntos.Length - 1
                ' Markers always have radius 4, because the series MarkerSize is not read here,
                ' unlike the real Chart.
                If marca <> MarkerStyle.None Then DibujarMarca(g, marca, puntos(i), 4, color, s.MarkerBorderColor)
                zonas.Add(New KeyValuePair(Of RectangleF, HitTestResult)(New RectangleF(puntos(i).X - 4, puntos(i).Y - 4, 8, 8), New HitTestResult With {.ChartElementType = ChartElementType.DataPoint, .Series = s, .PointIndex = i}))
            Next
        Next
    End Sub

    ''' <summary>
    ''' One entry per enabled series shown in the legend, then the custom items, in rows centred
    ''' at the bottom of r. Returns what is left of r above the legend.
    ''' </summary>
    Private Function DibujarLeyenda(ByVal g As Graphics, ByVal r As RectangleF, ByVal leyenda As Legend) As RectangleF
        Dim entradas As New List(Of KeyValuePair(Of String, Series))
        For Each s As Series In Series
            If s.Enabled And s.IsVisibleInLegend Then entradas.Add(New KeyValuePair(Of String, Series)(s.Name, s))
        Next
        If leyenda.LegendItemOrder = LegendItemOrder.ReversedSeriesOrder Then entradas.Reverse()
        For Each item As LegendItem In leyenda.CustomItems
            Dim i As Integer = Series.IndexOf(item.SeriesName)
            entradas.Add(New KeyValuePair(Of String, Series)(item.Name, If(i >= 0, Series(i), Nothing)))
        Next
        If entradas.Count = 0 Then Return r
        Dim alto As Single = Font.GetHeight(g) + 6
        Dim anchos As New List(Of Single)
        For Each e In entradas
            anchos.Add(g.MeasureString(e.Key, Font).Width + 30)
        Next
        ' Splits the entries into rows that fit the width.
        Dim filas As New List(Of List(Of Integer)) From {New List(Of Integer)}
        Dim usado As Single = 0
        For i = 0 To entradas.Count - 1
            If usado + anchos(i) > r.Width - 20 And filas.Last().Count > 0 Then
                filas.Add(New List(Of Integer))
                usado = 0
            End If
            filas.Last().Add(i)
            usado += anchos(i)
        Next
        Dim arriba As Single = r.Bottom - alto * filas.Count - 8
        Dim maximo As Single = 0
        For Each fila In filas
            maximo = Math.Max(maximo, fila.Sum(Function(i) anchos(i)))
        Next
        Dim caja As New RectangleF(r.X + (r.Width - maximo) / 2 - 4, arriba, maximo + 8, alto * filas.Count + 4)
        If Not leyenda.BorderColor.IsEmpty Then g.DrawRectangle(New Pen(leyenda.BorderColor) With {.DashStyle = Trazo(leyenda.BorderDashStyle)}, caja.X, caja.Y, caja.Width, caja.Height)
        For f = 0 To filas.Count - 1
            Dim x As Single = r.X + (r.Width - filas(f).Sum(Function(i) anchos(i))) / 2
            Dim y As Single = arriba + 2 + f * alto
            For Each i In filas(f)
                Dim s As Series = entradas(i).Value
                ' Custom legend items get their text only, with no symbol. The real Chart draws
                ' each custom item with its own colour or image style.
                If s IsNot Nothing And i < entradas.Count - leyenda.CustomItems.Count Then
                    Dim color As Color = ColorDe(s)
                    Select Case s.ChartType
                        Case SeriesChartType.Line, SeriesChartType.Spline
                            g.DrawLine(New Pen(color, Math.Max(s.BorderWidth, 2)) With {.DashStyle = Trazo(s.BorderDashStyle)}, x + 2, y + alto / 2, x + 22, y + alto / 2)
                        Case SeriesChartType.Point
                            DibujarMarca(g, If(s.MarkerStyle = MarkerStyle.None, MarkerStyle.Circle, s.MarkerStyle), New PointF(x + 12, y + alto / 2), 4, color, s.MarkerBorderColor)
                        Case Else
                            g.FillRectangle(New SolidBrush(color), x + 4, y + 3, 16, alto - 6)
                    End Select
                End If
                g.DrawString(entradas(i).Key, Font, Brushes.Black, x + 26, y + 3)
                If s IsNot Nothing Then zonas.Add(New KeyValuePair(Of RectangleF, HitTestResult)(New RectangleF(x, y, anchos(i), alto), New HitTestResult With {.ChartElementType = ChartElementType.LegendItem, .Series = s}))
                x += anchos(i)
            Next
        Next
        Return New RectangleF(r.X, r.Y, r.Width, arriba - r.Y - 4)
    End Function

    Private Shared Sub DibujarMarca(ByVal g As Graphics, ByVal estilo As MarkerStyle, ByVal c As PointF, ByVal radio As Single, ByVal color As Color, ByVal borde As Color)
        Dim forma As New List(Of PointF)
        Select Case estilo
            Case MarkerStyle.Circle
                g.FillEllipse(New SolidBrush(color), c.X - radio, c.Y - radio, radio * 2, radio * 2)
                If Not borde.IsEmpty Then g.DrawEllipse(New Pen(borde), c.X - radio, c.Y - radio, radio * 2, radio * 2)
                Exit Sub
            Case MarkerStyle.Cross
                Dim cruz As Double(,) = {{-1, -0.3}, {-0.3, -0.3}, {-0.3, -1}, {0.3, -1}, {0.3, -0.3}, {1, -0.3}, {1, 0.3}, {0.3, 0.3}, {0.3, 1}, {-0.3, 1}, {-0.3, 0.3}, {-1, 0.3}}
                For i = 0 To 11
                    forma.Add(New PointF(c.X + radio * cruz(i, 0), c.Y + radio * cruz(i, 1)))
                Next
            Case Else
                ' Square, diamond and triangle are regular polygons; stars alternate two radii.
                Dim lados As Integer = 4, giro As Double = Math.PI / 4, estrella As Boolean = False
                Select Case estilo
                    Case MarkerStyle.Diamond : giro = 0
                    Case MarkerStyle.Triangle : lados = 3 : giro = 0
                    Case MarkerStyle.Star4 : estrella = True : giro = 0
                    Case MarkerStyle.Star5 : lados = 5 : estrella = True : giro = 0
                    Case MarkerStyle.Star6 : lados = 6 : estrella = True : giro = 0
                    Case MarkerStyle.Star10 : lados = 10 : estrella = True : giro = 0
                End Select
                Dim pasos As Integer = If(estrella, lados * 2, lados)
                For i = 0 To pasos - 1
                    Dim a As Double = giro - Math.PI / 2 + 2 * Math.PI * i / pasos
                    Dim d As Single = radio * If(estrella And i Mod 2 = 1, 0.45F, 1.2F)
                    forma.Add(New PointF(c.X + d * CSng(Math.Cos(a)), c.Y + d * CSng(Math.Sin(a))))
                Next
        End Select
        g.FillPolygon(New SolidBrush(color), forma.ToArray())
        If Not borde.IsEmpty Then g.DrawPolygon(New Pen(borde), forma.ToArray())
    End Sub

    Private Shared Function Trazo(ByVal estilo As ChartDashStyle) As DashStyle
        Select Case estilo
            Case ChartDashStyle.Dash : Return DashStyle.Dash
            Case ChartDashStyle.DashDot : Return DashStyle.DashDot
            Case ChartDashStyle.DashDotDot : Return DashStyle.DashDotDot
            Case ChartDashStyle.Dot : Return DashStyle.Dot
        End Select
        Return DashStyle.Solid
    End Function

    Private Shared Function PixelX(ByVal v As Double, ByVal vista As Double(), ByVal p As RectangleF) As Single
        Return CSng(p.Left + (v - vista(0)) / (vista(1) - vista(0)) * p.Width)
    End Function

    Private Shared Function PixelY(ByVal v As Double, ByVal vista As Double(), ByVal p As RectangleF) As Single
        Return CSng(p.Bottom - (v - vista(0)) / (vista(1) - vista(0)) * p.Height)
    End Function

    Private Function AnchoMarcas(ByVal g As Graphics, ByVal marcas As List(Of KeyValuePair(Of Double, String))) As Single
        Dim ancho As Single = 0
        For Each m In marcas
            ancho = Math.Max(ancho, g.MeasureString(m.Value, Font).Width)
        Next
        Return ancho
    End Function

    Private Shared Function MarcasNumero(ByVal vista As Double(), ByVal cuantas As Double, ByVal formato As String) As List(Of KeyValuePair(Of Double, String))
        Dim marcas As New List(Of KeyValuePair(Of Double, String))
        Dim d As Double = Paso(vista(1) - vista(0), Math.Max(CInt(cuantas), 2))
        Dim v As Double = Math.Ceiling(vista(0) / d) * d
        While v <= vista(1) + d * 0.000001 And marcas.Count < 200
            marcas.Add(New KeyValuePair(Of Double, String)(v, Math.Round(v, 10).ToString(formato)))
            v += d
        End While
        Return marcas
    End Function

    ''' <summary>
    ''' X labels: the point labels of text X values, dates by the axis interval type, or numbers.
    ''' </summary>
    Private Function MarcasEjeX(ByVal area As ChartArea, ByVal vista As Double(), ByVal cuantas As Double) As List(Of KeyValuePair(Of Double, String))
        Dim formato As String = area.AxisX.LabelStyle.Format
        Dim etiquetas As Series = Nothing, fechas As Boolean = False
        For Each s As Series In Series
            If s.Enabled And s.Points.Count > 0 Then
                If s.Points(0).AxisLabel <> "" And (etiquetas Is Nothing OrElse s.Points.Count > etiquetas.Points.Count) Then etiquetas = s
                If s.XValueType = ChartValueType.DateTime Then fechas = True
            End If
        Next
        Dim marcas As New List(Of KeyValuePair(Of Double, String))
        If etiquetas IsNot Nothing Then
            Dim salto As Integer = Math.Max(1, CInt(Math.Ceiling((vista(1) - vista(0) + 1) / Math.Max(cuantas, 1))))
            For i As Integer = CInt(Math.Ceiling(vista(0))) To CInt(Math.Floor(vista(1))) Step salto
                If i >= 1 And i <= etiquetas.Points.Count Then marcas.Add(New KeyValuePair(Of Double, String)(i, etiquetas.Points(i - 1).AxisLabel))
            Next
            Return marcas
        End If
        If Not fechas Then Return MarcasNumero(vista, cuantas, formato)
        Dim desde As Date = Date.FromOADate(vista(0)), hasta As Date = Date.FromOADate(vista(1))
        Dim tipo As DateTimeIntervalType = area.AxisX.IntervalType
        Dim dias As Double = vista(1) - vista(0)
        If tipo = DateTimeIntervalType.Auto Or tipo = DateTimeIntervalType.Number Then
            tipo = If(dias > 1100, DateTimeIntervalType.Years, If(dias > 62, DateTimeIntervalType.Months, If(dias > 3, DateTimeIntervalType.Days, DateTimeIntervalType.Hours)))
        End If
        Dim unidades As Double = Select_(tipo, dias * 24, dias, dias / 30.44, dias / 365.25)
        Dim salto2 As Integer = Math.Max(1, CInt(Math.Ceiling(unidades / Math.Max(cuantas, 1))))
        Dim t As Date = Select_(tipo, New Date(desde.Year, desde.Month, desde.Day, desde.Hour, 0, 0), desde.Date, New Date(desde.Year, desde.Month, 1), New Date(desde.Year, 1, 1))
        If t < desde Then t = Sumar(t, tipo, 1)
        If formato = "" Then formato = Select_(tipo, "HH:mm", "dd/MM/yyyy", "MM/yyyy", "yyyy")
        While t <= hasta And marcas.Count < 200
            marcas.Add(New KeyValuePair(Of Double, String)(t.ToOADate(), t.ToString(formato)))
            t = Sumar(t, tipo, salto2)
        End While
        Return marcas
    End Function

    Private Shared Function Select_(ByVal tipo As DateTimeIntervalType, ByVal horas As Object, ByVal dias As Object, ByVal meses As Object, ByVal anyos As Object) As Object
        Select Case tipo
            Case DateTimeIntervalType.Hours : Return horas
            Case DateTimeIntervalType.Days : Return dias
            Case DateTimeIntervalType.Months : Return meses
        End Select
        Return anyos
    End Function

    Private Shared Function Sumar(ByVal t As Date, ByVal tipo As DateTimeIntervalType, ByVal n As Integer) As Date
        Return Select_(tipo, t.AddHours(n), t.AddDays(n), t.AddMonths(n), t.AddYears(n))
    End Function
End Class

''' <summary>
''' Saves the series, titles, legends and axis settings as XML, and loads them back in place of
''' what the chart holds.
''' </summary>
Public Class ChartSerializer
    Friend Chart As Chart
    Public Property Content As SerializationContents

    ''' <summary>
    ''' Content is ignored, and the series, titles, legends and axes are always written. The real
    ''' serializer saves only the parts chosen in its SerializationContents.
    ''' </summary>
    Public Sub Save(ByVal stream As IO.Stream)
        Dim doc As New Xml.XmlDocument
        Dim raiz As Xml.XmlElement = doc.AppendChild(doc.CreateElement("Chart"))
        For Each s As Series In Chart.Series
            Dim nodo As Xml.XmlElement = Nuevo(raiz, "Series", s)
            For Each p As DataPoint In s.Points
                Dim punto As Xml.XmlElement = nodo.AppendChild(doc.CreateElement("Point"))
                punto.SetAttribute("X", p.XValue.ToString("R", Globalization.CultureInfo.InvariantCulture))
                punto.SetAttribute("Y", p.YValues(0).ToString("R", Globalization.CultureInfo.InvariantCulture))
                punto.SetAttribute("L", p.AxisLabel)
            Next
        Next
        For Each t As Title In Chart.Titles
            Nuevo(raiz, "Title", t)
        Next
        For Each l As Legend In Chart.Legends
            Nuevo(raiz, "Legend", l)
        Next
        For Each a As ChartArea In Chart.ChartAreas
            For Each eje In {a.AxisX, a.AxisY, a.AxisX2, a.AxisY2}
                Dim nodo As Xml.XmlElement = Nuevo(raiz, "Axis", eje)
                nodo.SetAttribute("Area", a.Name)
                nodo.SetAttribute("Clase", eje.Clase)
                Escribir(nodo, eje.LabelStyle, "LabelStyle.")
                Escribir(nodo, eje.MajorGrid, "MajorGrid.")
            Next
        Next
        doc.Save(stream)
    End Sub

    Public Sub Load(ByVal stream As IO.Stream)
        Dim doc As New Xml.XmlDocument
        doc.Load(stream)
        Chart.Series.Clear()
        Chart.Titles.Clear()
        Chart.Legends.Clear()
        For Each nodo As Xml.XmlElement In doc.DocumentElement.ChildNodes
            Select Case nodo.Name
                Case "Series"
                    Dim s As New Series
                    Leer(nodo, s, "")
                    For Each punto As Xml.XmlElement In nodo.ChildNodes
                        Dim p As New DataPoint With {.AxisLabel = punto.GetAttribute("L")}
                        p.XValue = Double.Parse(punto.GetAttribute("X"), Globalization.CultureInfo.InvariantCulture)
                        p.YValues = {Double.Parse(punto.GetAttribute("Y"), Globalization.CultureInfo.InvariantCulture)}
                        s.Points.Add(p)
                    Next
                    Chart.Series.Add(s)
                Case "Title"
                    Dim t As New Title
                    Leer(nodo, t, "")
                    Chart.Titles.Add(t)
                Case "Legend"
                    Dim l As New Legend
                    Leer(nodo, l, "")
                    Chart.Legends.Add(l)
                Case "Axis"
                    Dim i As Integer = Chart.ChartAreas.IndexOf(nodo.GetAttribute("Area"))
                    If i < 0 Then Continue For
                    Dim a As ChartArea = Chart.ChartAreas(i)
                    Dim eje As Axis = {a.AxisX, a.AxisY, a.AxisX2, a.AxisY2}(CInt(nodo.GetAttribute("Clase")))
                    Leer(nodo, eje, "")
                    Leer(nodo, eje.LabelStyle, "LabelStyle.")
                    Leer(nodo, eje.MajorGrid, "MajorGrid.")
            End Select
        Next
        Chart.Invalidate()
    End Sub

    Private Shared Function Nuevo(ByVal padre As Xml.XmlElement, ByVal nombre As String, ByVal objeto As Object) As Xml.XmlElement
        Dim nodo As Xml.XmlElement = padre.AppendChild(padre.OwnerDocument.CreateElement(nombre))
        Escribir(nodo, objeto, "")
        Return nodo
    End Function

    ''' <summary>
    ''' Every settable property with a text form, as an attribute; an axis writes its explicit
    ''' limits, NaN when automatic.
    ''' </summary>
    Private Shared Sub Escribir(ByVal nodo As Xml.XmlElement, ByVal objeto As Object, ByVal prefijo As String)
        For Each p In objeto.GetType().GetProperties()
            If p.CanWrite And p.GetIndexParameters().Length = 0 And p.PropertyType IsNot GetType(Double()) Then
                Dim valor As Object = p.GetValue(objeto, Nothing)
                If TypeOf objeto Is Axis And (p.Name = "Minimum" Or p.Name = "Maximum") Then valor = If(p.Name = "Minimum", DirectCast(objeto, Axis).Limite(0), DirectCast(objeto, Axis).Limite(1))
                nodo.SetAttribute(prefijo & p.Name, TypeDescriptor.GetConverter(p.PropertyType).ConvertToInvariantString(valor))
            End If
        Next
    End Sub

    Private Shared Sub Leer(ByVal nodo As Xml.XmlElement, ByVal objeto As Object, ByVal prefijo As String)
        For Each p In objeto.GetType().GetProperties()
            If p.CanWrite And nodo.HasAttribute(prefijo & p.Name) Then
                p.SetValue(objeto, TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(nodo.GetAttribute(prefijo & p.Name)), Nothing)
            End If
        Next
    End Sub
End Class

Public Class DataManipulator
    Friend Chart As Chart

    ''' <summary>
    ''' One table per series, named after it, with the X value (text, date or number) and Y.
    ''' </summary>
    Public Function ExportSeriesValues() As DataSet
        Dim datos As New DataSet
        For Each s As Series In Chart.Series
            Dim tabla As DataTable = datos.Tables.Add(s.Name)
            tabla.Columns.Add("X", GetType(Object))
            tabla.Columns.Add("Y", GetType(Double))
            For Each p As DataPoint In s.Points
                ' A point with an axis label exports that label as its X. The real Chart exports
                ' the point's X value.
                If p.AxisLabel <> "" Then
                    tabla.Rows.Add(p.AxisLabel, p.YValues(0))
                ElseIf s.XValueType = ChartValueType.DateTime Then
                    tabla.Rows.Add(Date.FromOADate(p.XValue), p.YValues(0))
                Else
                    tabla.Rows.Add(p.XValue, p.YValues(0))
                End If
            Next
        Next
        Return datos
    End Function
End Class

Public Class PrintingManager
    Friend Chart As Chart

    ''' <summary>
    ''' With no printer installed there is nothing to print on, and no dialog is offered.
    ''' </summary>
    Public Sub Print(ByVal showPrintDialog As Boolean)
        Using documento As New Drawing.Printing.PrintDocument
            If Not documento.PrinterSettings.IsValid Then Exit Sub
            AddHandler documento.PrintPage, Sub(s, e) Chart.Dibujar(e.Graphics, e.MarginBounds)
            If showPrintDialog Then
                Using dialogo As New PrintDialog With {.Document = documento}
                    If dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                End Using
            End If
            documento.Print()
        End Using
        Chart.Invalidate()
    End Sub
End Class
