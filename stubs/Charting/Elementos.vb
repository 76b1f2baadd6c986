' Stand-in for the chart elements of System.Windows.Forms.DataVisualization, which Mono ships as a
' stub that throws. Only the members eGraf calls are here. The numbers of SeriesChartType,
' ChartDashStyle, MarkerStyle and AxisType are the ones eGraf writes into its .gat templates.

Public Enum SeriesChartType
    Point = 0
    Line = 3
    Spline = 4
    Bar = 7
    Column = 10
    StackedColumn100 = 12
    StackedArea = 15
End Enum

Public Enum ChartDashStyle
    NotSet = 0
    Dash = 1
    DashDot = 2
    DashDotDot = 3
    Dot = 4
    Solid = 5
End Enum

Public Enum MarkerStyle
    None = 0
    Square = 1
    Circle = 2
    Diamond = 3
    Triangle = 4
    Cross = 5
    Star4 = 6
    Star5 = 7
    Star6 = 8
    Star10 = 9
End Enum

Public Enum AxisType
    Primary = 0
    Secondary = 1
End Enum

''' <summary>
''' Members without explicit numbers take their values from declaration order, so they match the
''' library's enums only by name; the library has members between these ones, such as Weeks between
''' Months and Days in DateTimeIntervalType.
''' </summary>
Public Enum ChartValueType
    Auto
    DateTime
End Enum

Public Enum DateTimeIntervalType
    Auto
    Number
    Years
    Months
    Days
    Hours
End Enum

Public Enum IntervalAutoMode
    FixedCount
    VariableCount
End Enum

Public Enum ChartElementType
    [Nothing]
    DataPoint
    LegendItem
    ScrollBarZoomReset
End Enum

Public Enum ScrollBarButtonStyles
    All
End Enum

Public Enum ScrollBarButtonType
    ZoomReset
End Enum

Public Enum Docking
    Bottom
End Enum

Public Enum LegendImageStyle
    Rectangle
End Enum

Public Enum LegendItemOrder
    Auto
    ReversedSeriesOrder
End Enum

Public Enum SerializationContents
    [Default]
End Enum

Public Enum TextOrientation
    Auto
    Rotated270
End Enum

''' <summary>
''' Base of the elements that collections find by name.
''' </summary>
Public Class ChartNamedElement
    Public Property Name As String = ""
    Friend Chart As Chart
End Class

''' <summary>
''' Elements by position or by name. Adding a name already present throws, as eGraf expects.
''' </summary>
Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
    Inherits Collections.ObjectModel.Collection(Of T)
    Friend Chart As Chart

    Public Overloads Function Add(ByVal name As String) As T
        If IndexOf(name) >= 0 Then Throw New ArgumentException("Ya existe un elemento llamado " & name)
        Dim elemento As New T
        elemento.Name = name
        Add(elemento)
        Return elemento
    End Function

    Public Overloads Function IndexOf(ByVal name As String) As Integer
        For i = 0 To Count - 1
            If Item(i).Name = name Then Return i
        Next
        Return -1
    End Function

    Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
        Get
            Dim i As Integer = IndexOf(name)
            If i < 0 Then Throw New ArgumentException("No existe el elemento " & name)
            Return Item(i)
        End Get
    End Property

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
        item.Chart = Chart
        MyBase.InsertItem(index, item)
    End Sub
End Class

Public Class DataPoint
    Public Property XValue As Double
    Public Property YValues As Double() = {0}
    Public Property AxisLabel As String = ""
End Class

Public Class DataPointCollection
    Inherits Collections.ObjectModel.Collection(Of DataPoint)
    Friend Serie As Series

    ''' <summary>
    ''' A date X is kept as its OLE number and makes an Auto series a date series. A text X
    ''' becomes the point's axis label, and the series is then drawn by point index.
    ''' </summary>
    Public Sub AddXY(ByVal xValue As Object, ByVal ParamArray yValue As Object())
        ' Only the first Y value is kept and nothing is returned, whereas the library's AddXY
        ' stores every Y value given and returns the index of the new point.
        Dim punto As New DataPoint With {.YValues = {Convert.ToDouble(yValue(0))}}
        If TypeOf xValue Is Date Then
            punto.XValue = CDate(xValue).ToOADate()
            If Serie IsNot Nothing AndAlso Serie.XValueType = ChartValueType.Auto Then Serie.XValueType = ChartValueType.DateTime
        ElseIf TypeOf xValue Is String Then
            punto.AxisLabel = xValue
        Else
            punto.XValue = Convert.ToDouble(xValue)
        End If
        Add(punto)
    End Sub
End Class

Public Class Series
    Inherits ChartNamedElement
    Public ReadOnly Property Points As New DataPointCollection
    Public Property ChartType As SeriesChartType = SeriesChartType.Column
    Public Property MarkerStyle As MarkerStyle = MarkerStyle.None
    Public Property MarkerBorderColor As Color = Color.Empty
    Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
    Public Property BorderWidth As Integer = 1
    Public Property Color As Color = Color.Empty
    Public Property YAxisType As AxisType = AxisType.Primary
    Public Property XValueType As ChartValueType = ChartValueType.Auto
    Public Property ToolTip As String = ""
    Public Property ChartArea As String = ""
    Public Property Enabled As Boolean = True
    Public Property IsVisibleInLegend As Boolean = True

    Sub New()
        Points.Serie = Me
    End Sub
End Class

Public Class Title
    Inherits ChartNamedElement
    Public Property Text As String = ""
    Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
End Class

Public Class LegendItem
    Public Property Name As String = ""
    Public Property ImageStyle As LegendImageStyle
    Public Property ShadowOffset As Integer
    Public Property Color As Color = Color.Empty
    Public Property MarkerStyle As MarkerStyle
    Public Property SeriesName As String = ""
End Class

Public Class Legend
    Inherits ChartNamedElement
    Public Property Alignment As StringAlignment
    ''' <summary>
    ''' Legends dock at the bottom by default here; the library docks them on the right unless
    ''' Docking is set.
    ''' </summary>
    Public Property Docking As Docking = Docking.Bottom
    Public Property BorderColor As Color = Color.Empty
    Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.NotSet
    Public Property LegendItemOrder As LegendItemOrder
    Public ReadOnly Property CustomItems As New Collections.ObjectModel.Collection(Of LegendItem)
End Class

Public Class LabelStyle
    Public Property Format As String = ""
    Public Property Angle As Integer
End Class

Public Class Grid
    Public Property Enabled As Boolean = True
    Public Property LineColor As Color = Color.Black
    Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
End Class

Public Class AxisScrollBar
    Public Property Size As Double = 14
    Public Property IsPositionedInside As Boolean = True
    Public Property ButtonStyle As ScrollBarButtonStyles = ScrollBarButtonStyles.All
    Public Property ButtonColor As Color = Color.Empty
    Public Property BackColor As Color = Color.Empty
End Class

Public Class Cursor
    Public Property IsUserSelectionEnabled As Boolean
    Public Property IsUserEnabled As Boolean
    Public Property AutoScroll As Boolean = True
    Public Property SelectionColor As Color = Color.LightGray
    Public Property LineColor As Color = Color.Red
    Public Property IntervalOffsetType As DateTimeIntervalType
End Class

''' <summary>
''' The visible part of an axis: Size wide from Position. NaN in Size means the whole axis.
''' </summary>
Public Class AxisScaleView
    Public Property Size As Double = Double.NaN
    Public Property Position As Double = Double.NaN
    Public Property Zoomable As Boolean = True

    Public Sub Zoom(ByVal viewStart As Double, ByVal viewEnd As Double)
        Position = Math.Min(viewStart, viewEnd)
        Size = Math.Abs(viewEnd - viewStart)
    End Sub

    ''' <summary>
    ''' numberOfViews is ignored and the view goes straight back to the whole axis; the library
    ''' keeps a history of zooms and steps back through that many of them.
    ''' </summary>
    Public Sub ZoomReset(Optional ByVal numberOfViews As Integer = 1)
        Size = Double.NaN
        Position = Double.NaN
    End Sub

    Public Function IsZoomed() As Boolean
        Return Not Double.IsNaN(Size)
    End Function
End Class

Public Class Axis
    Friend Area As ChartArea
    Friend Clase As Integer ' 0 X, 1 Y, 2 X2, 3 Y2
    Public Property Title As String = ""
    Public Property TitleFont As Font = New Font("Microsoft Sans Serif", 8)
    Public Property TextOrientation As TextOrientation
    Public Property IntervalType As DateTimeIntervalType
    Public Property IntervalAutoMode As IntervalAutoMode
    Public Property LineColor As Color = Color.Black
    Public Property IsMarginVisible As Boolean = True
    Public ReadOnly Property LabelStyle As New LabelStyle
    Public ReadOnly Property MajorGrid As New Grid
    Public ReadOnly Property ScaleView As New AxisScaleView
    Public ReadOnly Property ScrollBar As New AxisScrollBar
    Private mMin As Double = Double.NaN
    Private mMax As Double = Double.NaN

    Sub New(ByVal area As ChartArea, ByVal clase As Integer)
        Me.Area = area
        Me.Clase = clase
    End Sub

    ''' <summary>
    ''' NaN sets the limit back to automatic. Read, it gives the limit in use, worked out from the
    ''' data when automatic.
    ''' </summary>
    Public Property Minimum As Double
        Get
            If Double.IsNaN(mMin) Then Return Rango()(0)
            Return mMin
        End Get
        Set(value As Double)
            mMin = value
        End Set
    End Property

    Public Property Maximum As Double
        Get
            If Double.IsNaN(mMax) Then Return Rango()(1)
            Return mMax
        End Get
        Set(value As Double)
            mMax = value
        End Set
    End Property

    ''' <summary>
    ''' The range of the data drawn on this axis, rounded to whole label steps on the Y axes.
    ''' Text X values count by position, 1 to N. Stacked areas count by their running sums.
    ''' </summary>
    Friend Function Rango() As Double()
        Dim minimo As Double = Double.MaxValue, maximo As Double = Double.MinValue
        Dim pila As New Dictionary(Of Integer, Double)
        If Area IsNot Nothing AndAlso Area.Chart IsNot Nothing Then
            For Each s As Series In Area.Chart.Series
                If Not s.Enabled Then Continue For
                If Clase = 1 And s.YAxisType <> AxisType.Primary Or Clase = 3 And s.YAxisType <> AxisType.Secondary Or Clase = 2 Then Continue For
                For i = 0 To s.Points.Count - 1
                    Dim v As Double
                    If Clase = 0 Then
                        v = Area.Chart.PosicionX(s, i)
                    ElseIf s.ChartType = SeriesChartType.StackedArea Then
                        pila(i) = If(pila.ContainsKey(i), pila(i), 0) + s.Points(i).YValues(0)
                        v = pila(i)
                    Else
                        v = s.Points(i).YValues(0)
                    End If
                    minimo = Math.Min(minimo, v)
                    maximo = Math.Max(maximo, v)
                Next
            Next
        End If
        If minimo > maximo Then Return {Double.NaN, Double.NaN}
        If Clase = 0 Then Return {minimo, maximo}
        If minimo >= 0 Then minimo = 0
        If maximo = minimo Then maximo = minimo + 1
        Dim paso As Double = Chart.Paso(maximo - minimo, 5)
        Return {Math.Floor(minimo / paso) * paso, Math.Ceiling(maximo / paso) * paso}
    End Function

    ''' <summary>
    ''' The visible range: the ScaleView inside the axis limits, or the whole axis.
    ''' </summary>
    Friend Function Vista() As Double()
        Dim minimo As Double = Minimum, maximo As Double = Maximum
        If Double.IsNaN(minimo) Or Double.IsNaN(maximo) Then Return {0, 1}
        If maximo <= minimo Then Return {minimo - 0.5, minimo + 0.5}
        If Not ScaleView.IsZoomed() OrElse ScaleView.Size <= 0 OrElse ScaleView.Size >= maximo - minimo Then Return {minimo, maximo}
        Dim inicio As Double = If(Double.IsNaN(ScaleView.Position), minimo, ScaleView.Position)
        inicio = Math.Max(minimo, Math.Min(inicio, maximo - ScaleView.Size))
        Return {inicio, inicio + ScaleView.Size}
    End Function

    Friend Function Limite(ByVal i As Integer) As Double
        Return If(i = 0, mMin, mMax)
    End Function

    ''' <summary>
    ''' The axis value at a pixel of the last drawn plot area.
    ''' </summary>
    Public Function PixelPositionToValue(ByVal position As Double) As Double
        Dim r As RectangleF = Area.Chart.AreaDibujo
        Dim v As Double() = Vista()
        If Clase = 0 Or Clase = 2 Then Return v(0) + (position - r.Left) / Math.Max(r.Width, 1) * (v(1) - v(0))
        Return v(0) + (r.Bottom - position) / Math.Max(r.Height, 1) * (v(1) - v(0))
    End Function
End Class

Public Class ChartArea
    Inherits ChartNamedElement
    Public ReadOnly Property AxisX As Axis
    Public ReadOnly Property AxisY As Axis
    Public ReadOnly Property AxisX2 As Axis
    Public ReadOnly Property AxisY2 As Axis
    Public ReadOnly Property CursorX As New Cursor
    Public ReadOnly Property CursorY As New Cursor
    Public Property BackColor As Color = Color.Empty

    Sub New()
        AxisX = New Axis(Me, 0)
        AxisY = New Axis(Me, 1)
        AxisX2 = New Axis(Me, 2)
        AxisY2 = New Axis(Me, 3)
    End Sub

    ''' <summary>
    ''' The scales are worked out from the data each time they are read or drawn.
    ''' </summary>
    Public Sub RecalculateAxesScale()
        If Chart IsNot Nothing Then Chart.Invalidate()
    End Sub
End Class

Public Class HitTestResult
    Public Property ChartElementType As ChartElementType
    Public Property Series As Series
    Public Property PointIndex As Integer = -1
End Class

Public Class ToolTipEventArgs
    Inherits EventArgs
    Public Property HitTestResult As HitTestResult
    Public Property Text As String = ""
End Class

Public Class ScrollBarEventArgs
    Inherits EventArgs
    Public Property ButtonType As ScrollBarButtonType
    Public Property IsHandled As Boolean
End Class
