' Shows result series from a GestorDeDatos.ControlDatosLib reader in the Chart1 chart control, and
' lets the user group, restyle, select, zoom, copy, save and reload them. AnyadirSerie adds a
' series and records in Serie_Resultado the reader's result index for the chart series at the same
' position; CrearNuevoGraf, GuardaTemp, BorrarSerie and the copy routines all depend on that
' alignment. CrearNuevoGraf replaces every series' points with sums or averages per period and
' keeps the grouping in PeriodAcum, TipoAcum and MesHidrol. GuardaTemp writes that grouping and
' each series' style to a tag-per-line file, and CargaTemp reads the file back to rebuild the
' chart. The reader and the companion panels come in through write-only properties, and
' LectorDatos must be assigned before any series is added or the layout is set. Mouse and keyboard
' handlers keep the selection in SerieSeleccionada and MarcadorSeleccionada and drive the context
' menus and deletion.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting

Public Class Charter_Grafico

    ''' <summary>
    ''' Main window set through MiFormulario; MouseUp uses its TB_Menus control to bring the
    ''' "TP_Edition" tab forward after a series is picked.
    ''' </summary>
    Private VentanaPrincipal As Form1

    ''' <summary>
    ''' Values are compared with LectorDatos.TipoSerie and passed to AjustarDisenyo. Each kind picks
    ''' an X label format in AnyadirSerie and CrearNuevoGraf, and an axis interval type in
    ''' AjustarDisenyo.
    ''' </summary>
    Enum TipoSeries
        SerieDiaria = 1
        SerieMensual = 2
        SerieAnual = 3
        SerieHoraria = 4
        SerieString = 5
    End Enum

    ''' <summary>
    ''' CambiaTipoGrafico takes a value of this type but matches it against SeriesChartType members,
    ''' so callers such as EditarSerie pass the chart library's numeric chart type.
    ''' </summary>
    Enum TipoGrafico
        Punto = 0
        Linea = 1
        Spline = 2
        Barras = 3
        Columnas = 4
    End Enum

    ''' <summary>
    ''' CambiaTipoLinea matches values of this type against ChartDashStyle members, so the number
    ''' passed is the chart library's dash style number.
    ''' </summary>
    Enum TipoLinea
        Continua = 0
        Rayas = 1
        RayaPunto = 2
        RayaPuntoPunto = 3
        Punto = 4
    End Enum

    ''' <summary>
    ''' CambiaTipoPunto matches values of this type against MarkerStyle members, so the number
    ''' passed is the chart library's marker style number.
    ''' </summary>
    Enum TipoPuntos
        Circulo = 0
        Cruz = 1
        Diamante = 2
        Cuadradro = 3
        Estrella10 = 4
        Estrella4 = 5
        Estrella5 = 6
        Estrella6 = 7
        Triangulo = 8
    End Enum

    ''' <summary>
    ''' True while no zoom from ZoomIn is active. ZoomIn clears it after seeding the view sizes, and
    ''' ZoomOut sets it again once the X view is back at full size; ZoomToExtend also sets it.
    ''' </summary>
    Private SinZoom As Boolean = True
    ''' <summary>
    ''' Number of copy windows opened by double-clicking the chart; it goes into each copy's window
    ''' title.
    ''' </summary>
    Private NumCopias As Integer = 0

    ''' <summary>
    ''' Reader for saved tag files, created again on each call to CargaTemp and on each template
    ''' load.
    ''' </summary>
    Private LectorPlantilla As GestorDeDatos.LectorXML
    ''' <summary>
    ''' Path of the first result file. GuardaTemp writes it as ARCHIVO, and the refresh button puts
    ''' its temporary file in this path's folder.
    ''' </summary>
    Public Arch1 As String
    ''' <summary>
    ''' Optional second result file path; GuardaTemp writes ARCHIVO2 only when this is not empty.
    ''' </summary>
    Public Arch2 As String
    ''' <summary>
    ''' Suffix counter shared by all duplicate names and reset to 1 by LimpiarGrafico. Example:
    ''' adding "Q" twice gives "Q" and "Q(1)", and a later duplicate of "R" becomes "R(2)".
    ''' </summary>
    Private ContadorRepetidas As Integer = 1
    ''' <summary>
    ''' Kind of X values last set up. AnyadirSerie takes it from the reader, CrearNuevoGraf changes
    ''' it to suit the grouping, and CopiarSeries passes it to the copy's layout.
    ''' </summary>
    Private TipoDeSerie As Integer
    ''' <summary>
    ''' When True, results past the rows of LectorDatos.MatrixValores are drawn with the current
    ''' chart type instead of square points.
    ''' </summary>
    Private mSinPuntos As Boolean = False
    ''' <summary>
    ''' Grouping state: TipoAcum is the Agrupacion, PeriodAcum the period row and MesHidrol the
    ''' starting month. Both TipoAcum and PeriodAcum at 0 means the data is shown as read.
    ''' AnyadirSerie and BT_Table apply the grouping again, and GuardaTemp saves it.
    ''' </summary>
    Private TipoAcum As Integer = 0
    Private PeriodAcum As Integer = 0
    Private MesHidrol As Integer = 0
    ''' <summary>
    ''' Entry k is the reader result number drawn by chart series k. AnyadirSerie and CargaTemp grow
    ''' it, and BorrarSerie shifts it down, so it always matches the order of Chart1.Series.
    ''' </summary>
    Public Serie_Resultado() As Integer

    ''' <summary>
    ''' Names of the selected series; a single "" entry means none. MarcadorSeleccionada holds each
    ''' one's marker before highlighting, at the same index.
    ''' </summary>
    Private SerieSeleccionada() As String
    ''' <summary>
    ''' Set when a MouseDown removes a series from the selection, or opens the legend menu, so that
    ''' the next left-button MouseUp skips highlighting once and clears the flag.
    ''' </summary>
    Private Deseleccionado As Boolean = False

    ''' <summary>
    ''' Result of the latest hit test in MouseDown or MouseMove. The context-menu actions take the
    ''' series they act on from it.
    ''' </summary>
    Private UltimoHitTest As HitTestResult
    ''' <summary>
    ''' Index of the custom legend item added last by the hide/show menu action.
    ''' </summary>
    Private IndiceOculto As Integer

    Private msLeyendaX() As String
    Private mdValoresY(,) As Double
    Private msNomSeries() As String
    Private miTipoResult() As Integer
    Private mcColorSeries() As Color
    Private miEjeY() As Integer
    Private miTipoGraf() As Integer
    Private miTipoLinPunt() As Integer


    ''' <summary>
    ''' Copies this chart into value through the chart serializer: value is cleared and laid out,
    ''' this chart is saved to a memory stream, and the stream is loaded into value. Value must
    ''' already have its reader assigned, because LimpiarGrafico and AjustarDisenyo on it read
    ''' LectorDatos.
    ''' </summary>
    Public WriteOnly Property CopiarSeries() As Charter_Grafico
        Set(ByVal value As Charter_Grafico)
            ' This chart's X axis uses FixedCount only while it is being serialized; the end of
            ' the setter puts back VariableCount, the mode that AjustarDisenyo also sets.
            Chart1.ChartAreas.Item(0).AxisX.IntervalAutoMode = IntervalAutoMode.FixedCount
            ' Clearing first leaves the copy with no series of its own when the serialized ones
            ' are loaded in.
            value.LimpiarGrafico()
            value.AjustarDisenyo(TipoDeSerie)

            value.Chart1.Serializer.Content = SerializationContents.Default
            Dim MsStreamCH As New System.IO.MemoryStream
            Chart1.Serializer.Save(MsStreamCH)

            ' Save leaves the stream at its end, so it is rewound before Load reads it.
            MsStreamCH.Seek(0, System.IO.SeekOrigin.Begin)
            value.Chart1.Serializer.Load(MsStreamCH)
            MsStreamCH.Close()
            ' The copy gets its own Serie_Resultado array, so deleting a series in one chart
            ' leaves the other's result indices as they are.
            If Serie_Resultado IsNot Nothing Then value.Serie_Resultado = Serie_Resultado.Clone()
            ' Series hidden through the legend menu have Enabled False here. The copy shows every
            ' series, and its custom legend items, which stand in for hidden series, are removed.
            For i = 0 To value.Chart1.Series.Count - 1
                value.Chart1.Series.Item(i).Enabled = True
            Next
            value.Chart1.Legends(0).CustomItems.Clear()
            Chart1.ChartAreas.Item(0).AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount
        End Set
    End Property

    ''' <summary>
    ''' Companion panels. Most uses below are wrapped in Try blocks, so they may be left unassigned,
    ''' as in copy windows. DeshabilitarModulos is not wrapped and needs all six.
    ''' </summary>
    Private ModuleAdd As Charter_Add
    Private ModuleObservados As Charter_Observados
    Public ModuleEdicion As Charter_Edicion
    Private ModuleDisenyo As Charter_Opciones
    Private ModuleAnalisis As Charter_Analisis
    Private ModuleResumenes As Charter_Resumenes

    Public WriteOnly Property AsignarAdd() As Charter_Add
        Set(ByVal value As Charter_Add)
            ModuleAdd = value
        End Set
    End Property

    Public WriteOnly Property AsignarObservados() As Charter_Observados
        Set(ByVal value As Charter_Observados)
            ModuleObservados = value
        End Set
    End Property

    Public WriteOnly Property AsignarEdicion() As Charter_Edicion
        Set(ByVal value As Charter_Edicion)
            ModuleEdicion = value
        End Set
    End Property

    Public WriteOnly Property AsignarDisenyo() As Charter_Opciones
        Set(ByVal value As Charter_Opciones)
            ModuleDisenyo = value
        End Set
    End Property

    Public WriteOnly Property AsignarAnalisis() As Charter_Analisis
        Set(ByVal value As Charter_Analisis)
            ModuleAnalisis = value
        End Set
    End Property

    Public WriteOnly Property AsignarResumenes() As Charter_Resumenes
        Set(ByVal value As Charter_Resumenes)
            ModuleResumenes = value
        End Set
    End Property

    ''' <summary>
    ''' Source of series data, legends, period keys and window titles. AnyadirSerie, CrearNuevoGraf,
    ''' AjustarDisenyo and CargaTemp read it without a guard.
    ''' </summary>
    Private LectorDatos As GestorDeDatos.ControlDatosLib

    Public WriteOnly Property AsignarDatos() As GestorDeDatos.ControlDatosLib
        Set(ByVal value As GestorDeDatos.ControlDatosLib)
            LectorDatos = value
        End Set
    End Property

    ''' <summary>
    ''' SplitCollapsed and AnchoPanel only shift the screen point where MouseDown opens the context
    ''' menus.
    ''' </summary>
    Private SplitCollapsed As Boolean = True
    Private AnchoPanel As Integer = 260
    ''' <summary>
    ''' Gates mouse-wheel zoom in Chart1_MouseWheel.
    ''' </summary>
    Private Zoomable As Boolean = True

    Public WriteOnly Property SplitCollap() As Boolean
        Set(ByVal value As Boolean)
            SplitCollapsed = value
        End Set
    End Property

    Public WriteOnly Property SplitWidth() As Integer
        Set(ByVal value As Integer)
            AnchoPanel = value
        End Set
    End Property

    Private barraSup As Boolean = True
    ''' <summary>
    ''' Any nonzero value counts as True; only 0 turns the flag off.
    ''' </summary>
    Public WriteOnly Property BarraSuperior() As Integer
        Set(ByVal value As Integer)
            If value = 0 Then
                barraSup = False
            Else
                barraSup = True
            End If
        End Set
    End Property

    Public WriteOnly Property PermitirZoom() As Boolean
        Set(ByVal value As Boolean)
            Zoomable = value
        End Set
    End Property

    Public WriteOnly Property MiFormulario() As Form1
        Set(ByVal value As Form1)
            VentanaPrincipal = value
        End Set
    End Property

    Public WriteOnly Property SinPuntos() As Boolean
        Set(ByVal value As Boolean)
            mSinPuntos = value
        End Set
    End Property

    Public WriteOnly Property CambiarMensaje() As String
        Set(ByVal value As String)
            LB_Message.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Window title base built by AjustarDisenyo from the reader's title. CrearNuevoGraf and
    ''' CargaTemp append the grouping text to it.
    ''' </summary>
    Private TituloParentForm As String


    ''' <summary>
    ''' Adds a series holding the reader's result Result, sets its X type from the reader's series
    ''' kind, picks a chart type, updates the editing panel and applies any active grouping again.
    ''' </summary>
    Public Sub AnyadirSerie(ByVal nameSer As String, ByVal Result As Integer)

        ' The chart rejects a second series with the same name, so a taken name is retried once
        ' with the shared "(n)" suffix.
        Try
            Chart1.Series.Add(nameSer)
        Catch ex As Exception
            Try
                nameSer = nameSer & "(" & ContadorRepetidas & ")"
                ContadorRepetidas += 1
                Chart1.Series.Add(nameSer)
            Catch ex1 As Exception

            End Try
        End Try

        Dim Lsize As Integer

        ' Length of a Nothing array throws, so the first series starts from 0. ReDim Preserve
        ' (Lsize) then gives Lsize + 1 slots. Example: with 2 series, Length 2 leads to ReDim (2),
        ' and the new series uses slot 2.
        Try
            Lsize = Serie_Resultado.Length
        Catch ex As Exception
            Lsize = 0
        End Try

        ReDim Preserve Serie_Resultado(Lsize)
        ' Series.Add appends, so IndexOf returns the last position, which is the slot just
        ' created.
        Serie_Resultado(Chart1.Series.IndexOf(nameSer)) = Result


        '-----------------Definir la Serie en el Chart------------------------------------
        TipoDeSerie = LectorDatos.TipoSerie
        ' Each date kind also sets the shared X label format, so the last series added decides how
        ' the axis labels look.
        Select Case TipoDeSerie
            Case TipoSeries.SerieDiaria
                Chart1.Series(nameSer).XValueType = ChartValueType.DateTime
                Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "dd/MM/yyyy"

            Case TipoSeries.SerieMensual
                Chart1.Series(nameSer).XValueType = ChartValueType.DateTime
                Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM yyyy"

            Case TipoSeries.SerieAnual
                Chart1.Series(nameSer).XValueType = ChartValueType.DateTime
                Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "yyyy"

            Case TipoSeries.SerieHoraria
                Chart1.Series(nameSer).XValueType = ChartValueType.DateTime
                Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "hh:00" & vbCrLf & "dd/MM/yyyy"

            Case TipoSeries.SerieString
                Chart1.Series(nameSer).XValueType = ChartValueType.Auto

        End Select

        '---------------------------------------------------------------------------------
        Dim Leyenda As Object = LectorDatos.DameLeyendaX(Result)
        Dim Serie As String() = LectorDatos.DameSerie(Result)

        For i = 0 To Leyenda.Length - 1
            ' X comes from the legend entry and Y from the string value; each legend entry i is
            ' paired with value i.
            Chart1.Series(nameSer).Points.AddXY(Leyenda(i), New Object() {Serie(i)})
        Next

        '*****************************************************************************

        Chart1.Series(nameSer).BorderWidth = 2

        ' New series follow series 0: Bar when series 0 is a bar series, Line otherwise. Series 0
        ' always exists here, because the new series has just been added.
        Dim TipoGraf As SeriesChartType = SeriesChartType.Line

        Try
            If Chart1.Series(0).ChartType = SeriesChartType.Bar Then
                TipoGraf = SeriesChartType.Bar
            End If
        Catch ex As Exception

        End Try

        ' Results whose index reaches the row count of MatrixValores are drawn as square points,
        ' unless bar mode is on or mSinPuntos is set. Example: with 5 rows, Result 5 gives 6 > 5.
        If (Result + 1) > LectorDatos.MatrixValores.GetLength(0) Then
            If TipoGraf = SeriesChartType.Bar Then
                Chart1.Series(nameSer).ChartType = TipoGraf
            Else
                If mSinPuntos = False Then
                    Chart1.Series(nameSer).ChartType = SeriesChartType.Point
                    Chart1.Series(nameSer).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
                Else
                    Chart1.Series(nameSer).ChartType = TipoGraf
                End If
            End If
        Else
            Chart1.Series(nameSer).ChartType = TipoGraf
        End If


        Chart1.Series(nameSer).ToolTip = "#VALX - #VALY"
        Chart1.Series(nameSer).ChartArea = "ChartArea1"

        ' Range selection with the cursor is turned on when the first series arrives; BorrarSerie
        ' turns it off again when the last one goes.
        If Chart1.Series.Count() = 1 Then
            Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
            Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True
        End If

        CargarSeriesEdicion(nameSer)

        ' Any active grouping is applied again, so the new series is grouped like the others.
        ' CrearNuevoGraf rebuilds every series, not only this one.
        If PeriodAcum = 0 And TipoAcum = 0 Then
        Else
            CrearNuevoGraf(PeriodAcum, TipoAcum, MesHidrol)
        End If

    End Sub

    ''' <summary>
    ''' With NumSerMod -1 a new empty series is added; otherwise the series at that index is renamed
    ''' to nomSerie. The series then gets the chart type, line or marker style, Y axis and color.
    ''' TipoGraf and TipoLinPunt hold the chart library's numeric values.
    ''' </summary>
    Public Sub EditarSerie(ByVal nomSerie As String, ByVal TipoGraf As Integer, ByVal Eje As Integer, ByVal colorSerie As Color, _
                           Optional ByVal TipoLinPunt As Integer = 0, Optional ByVal NumSerMod As Integer = -1)

        If NumSerMod = -1 Then
            Chart1.Series.Add(nomSerie)
        Else
            Chart1.Series.Item(NumSerMod).Name = nomSerie
        End If
        CambiaTipoGrafico(nomSerie, TipoGraf)

        If TipoGraf = SeriesChartType.Line Then
            CambiaTipoLinea(nomSerie, TipoLinPunt)
        ElseIf TipoGraf = SeriesChartType.Point Then
            CambiaTipoPunto(nomSerie, TipoLinPunt)
        End If

        ' Only point series keep a marker; every other type has its markers removed.
        If TipoGraf <> SeriesChartType.Point Then
            Chart1.Series(nomSerie).MarkerStyle = DataVisualization.Charting.MarkerStyle.None
        End If
        ' Eje is the chart library's axis number, so it picks the primary or the secondary Y axis;
        ' the scales are then recalculated for the new axis use.
        Chart1.Series(nomSerie).YAxisType = Eje
        Chart1.ChartAreas(0).RecalculateAxesScale()
        Chart1.Series(nomSerie).Color = colorSerie
    End Sub

    ''' <summary>
    ''' Removes series indice, keeps the colors of the series that stay, and shifts Serie_Resultado
    ''' to match. When no series remain, the chart returns to its empty state, and the editing panel
    ''' is refreshed last.
    ''' </summary>
    Public Sub BorrarSerie(ByVal indice As Integer)

        ' Palette colors are written into each series, so the colors saved below are real values
        ' and not automatic ones.
        Chart1.ApplyPaletteColors()

        Dim Colores(Chart1.Series.Count - 1) As Color
        For i = 0 To Chart1.Series.Count - 1
            Colores(i) = Chart1.Series(i).Color
        Next

        Chart1.Series.RemoveAt(indice)

        ' Contador skips the removed position. Example: colors A, B, C, and series 1 removed:
        ' series 0 keeps A, and series 1 (formerly 2) gets C.
        Dim contador As Integer = 0
        For i = 0 To Chart1.Series.Count - 1
            If i = indice Then
                contador += 1
            End If
            Chart1.Series(i).Color = Colores(contador)
            contador += 1
        Next

        ' Series.Count is already one less here, so i + 1 reaches the old last slot. Example: [7,
        ' 3, 9] with index 0 removed becomes [3, 9, 9], and the ReDim cuts it to [3, 9].
        For i = indice To Chart1.Series.Count - 1
            Serie_Resultado(i) = Serie_Resultado(i + 1)
        Next

        ' With no series left this gives an empty array, not Nothing.
        ReDim Preserve Serie_Resultado(Chart1.Series.Count - 1)

        ' When the last series goes, the title and the range selection are cleared, the window
        ' title is reset, and the add panel's controls are enabled again.
        If Chart1.Series.Count() = 0 Then
            Chart1.Titles.Clear()
            Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = False
            Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = False
            Me.ParentForm.Text = "eGraf"
            Try
                ModuleAdd.BT_Anyadir.Enabled = True
                ModuleAdd.CB_S8.Enabled = True
                ModuleAdd.CB_S7.Enabled = True
            Catch ex As Exception

            End Try

        End If
        Try
            ModuleEdicion.CargaCBSeries()
            ModuleEdicion.PuestaEnBlanco()
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Refreshes the editing module's series list and selects nombreSerie. With CodFecha -14 no
    ''' series is selected and the fields are blanked. Errors are swallowed, so this also runs
    ''' before ModuleEdicion is assigned.
    ''' </summary>
    Public Sub CargarSeriesEdicion(ByVal nombreSerie As String)
        Try
            ModuleEdicion.CargaCBSeries()
            If LectorDatos.CodFecha <> -14 Then
                ModuleEdicion.CB_Series.SelectedIndex = Chart1.Series.IndexOf(nombreSerie)
            Else
                ModuleEdicion.CB_Series.SelectedIndex = -1
                ModuleEdicion.PuestaEnBlanco()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the points of every series from LectorDatos. It sums them (Agrupacion 0) or
    ''' averages them (Agrupacion 1) over the period picked by Periodo, which is the row of the
    ''' DameLeySeparX table used as the grouping key. Any other Agrupacion keeps the title only.
    ''' </summary>
    Public Sub CrearNuevoGraf(ByVal Periodo As Integer, ByVal Agrupacion As Integer, Optional ByVal mesIni As Integer = 0)

        ' Title suffixes come from DameTitulosAcumula at position Periodo; ElementAtOrDefault
        ' returns Nothing past its end instead of throwing.
        Dim TituloVentana As String = ""
        ' A file of code 0 has no period titles; the table of values still rebuilds its series.
        If Agrupacion = 0 Then
            TituloVentana = TituloParentForm & "- Series acumuladas por " & LectorDatos.DameTitulosAcumula.ElementAtOrDefault(Periodo)
        ElseIf Agrupacion = 1 Then
            TituloVentana = TituloParentForm & "- " & LectorDatos.DameTitulosAcumula.ElementAtOrDefault(Periodo) & " promedio"
        Else
            TituloVentana = TituloParentForm
        End If

        ' The grouping is kept so that AnyadirSerie, GuardaTemp and BT_Table can repeat it.
        TipoAcum = Agrupacion
        PeriodAcum = Periodo
        MesHidrol = mesIni

        Me.ParentForm.Text = TituloVentana

        ' Needs Serie_Resultado to hold one entry per chart series; series k is rebuilt from
        ' result k.
        For k = 0 To Serie_Resultado.Length - 1
            Dim Result As Integer = Serie_Resultado(k)
            ' ValoresSeparador(Periodo, i) is the grouping key of point i; points with equal
            ' adjacent keys fall into the same group.
            Dim ValoresSeparador As String(,) = LectorDatos.DameLeySeparX(Result)

            Dim Serie As String() = LectorDatos.DameSerie(Result)

            Dim CodFecha As Integer = LectorDatos.CodFecha
            '---------------------------------------------------------------------------------------------
            '-----------------------Serie Acumulada------------------------
            '------------------------------------------------------

            Dim ValoresY() As Double, ValoresX As Object
            Dim EtiquetasX() As String

            ' Agrupacion 0 sums the points of each run of equal keys. Every other Agrupacion takes
            ' the averaging branch further down.
            If Agrupacion = 0 Then
                ' Period 0 copies the points unchanged and sets the X label format back to the
                ' reader's series kind.
                If Periodo = 0 Then
                    For kk = 0 To Serie.Length - 1
                        ReDim Preserve ValoresY(kk)
                        ValoresY(kk) = CDbl(Serie(kk))
                        ReDim Preserve ValoresX(kk)
                        ValoresX(kk) = LectorDatos.DameLeyendaX(Result)(kk)
                        ReDim Preserve EtiquetasX(kk)
                        EtiquetasX(kk) = LectorDatos.DameLeyendaX(Result)(kk)
                    Next
                    TipoDeSerie = LectorDatos.TipoSerie
                    Select Case TipoDeSerie
                        Case TipoSeries.SerieDiaria
                            Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "dd/MM/yyyy"

                        Case TipoSeries.SerieMensual
                            Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM yyyy"

                        Case TipoSeries.SerieAnual
                            Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "yyyy"

                        Case TipoSeries.SerieHoraria
                            Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "hh:00" & vbCrLf & "dd/MM/yyyy"
                    End Select

                Else
                    ' Sums each run of equal keys into output point j. Example: keys A, A, B, B, B
                    ' with values 1..5 give points 3 and 12.
                    Dim i As Integer = 0
                    Dim j As Integer = 0
                    Dim fin As Boolean = False
                    Dim ValorNew As String = ValoresSeparador(Periodo, i)
                    ' The "Or fin" lets one more pass run when a new run starts at the last point.
                    ' Example: keys A, B give the first point from value 1, and a second pass that
                    ' stores value 2.
                    While i < Serie.Length - 1 Or fin
                        fin = False
                        ReDim Preserve ValoresY(j)
                        ReDim Preserve ValoresX(j)
                        ReDim Preserve EtiquetasX(j)
                        ValoresY(j) = CDbl(Serie(i))
                        ' CodFecha chooses how the X value of point j is built from the key rows
                        ' and which label format and series kind follow.
                        Select Case CodFecha
                            Case -3
                                Select Case Periodo
                                    Case 1
                                        ' The date text joins key rows 1 and 2 with "-", and
                                        ' Convert.ToDateTime parses it with the current culture.
                                        ValoresX(j) = Convert.ToDateTime(ValoresSeparador(1, i) & "-" & ValoresSeparador(2, i))
                                        Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM yyyy"
                                        TipoDeSerie = TipoSeries.SerieMensual
                                    Case 2
                                        ValoresX(j) = Convert.ToDateTime("1-1-" & ValoresSeparador(2, i))
                                        Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "yyyy"
                                        TipoDeSerie = TipoSeries.SerieAnual
                                End Select

                            Case -2
                                Select Case Periodo
                                    Case 1
                                        ValoresX(j) = Convert.ToDateTime("1-1-" & ValoresSeparador(1, i))
                                        Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "yyyy"
                                        TipoDeSerie = TipoSeries.SerieAnual
                                End Select

                            Case -15, -12, -11
                                Select Case Periodo
                                    Case 1
                                        ValoresX(j) = Convert.ToDateTime("1-1-" & ValoresSeparador(1, i))
                                        Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "yyyy"
                                        TipoDeSerie = TipoSeries.SerieAnual
                                End Select

                            ' Leaves the whole method at once. The grouping state goes back to
                            ' none, series after k keep their points, and the layout step at the
                            ' end is not reached.
                            Case -14
                                TipoAcum = 0
                                PeriodAcum = 0
                                Exit Sub

                            ' Positive codes keep a text label in EtiquetasX instead of a date. The
                            ' drawing step below uses EtiquetasX when CodFecha is above zero.
                            Case Else
                                EtiquetasX(j) = ValoresSeparador(Periodo, i)
                        End Select

                        ' Moves i forward while the key matches ValorNew and adds those values; a
                        ' new key stores itself in ValorNew, opens point j + 1 and sets fin.
                        While fin = False And i <= Serie.Length - 2
                            i += 1
                            If ValoresSeparador(Periodo, i) = ValorNew Then
                                ValoresY(j) += CDbl(Serie(i))
                            Else
                                ValorNew = ValoresSeparador(Periodo, i)
                                j += 1
                                fin = True
                            End If
                        End While

                    End While

                End If

            Else
                ' Builds one output point per distinct key, in the order the keys first appear
                ' from position 0. Each pass adds all values with key ValorNew and divides the
                ' total by the number of separate runs of that key. The passes stop when they come
                ' back to the first key.
                Dim j As Integer = 0
                Dim Terminado As Boolean = False
                Dim trozo As Boolean = True
                ' InicioSiguiente is set to the first position of the next different key met in
                ' the pass.
                Dim InicioActual As Integer = 0
                Dim InicioSiguiente As Integer = 0
                Dim muestreoVeces As Double = 0
                ' ValorIni keeps the first key, so a pass that arrives back at it ends the loop.
                Dim ValorNew As String = ValoresSeparador(Periodo, 0)
                Dim ValorIni As String = ValorNew
                While Terminado = False
                    ReDim Preserve ValoresY(j)
                    ReDim Preserve ValoresX(j)
                    ReDim Preserve EtiquetasX(j)
                    trozo = True

                    ' Only the X value and series kind are set here; EtiquetasX gets a text label
                    ' only for codes matched by Case Else. Case Else is also reached when CodFecha
                    ' is 0 or above.
                    Select Case CodFecha
                        Case 0
                            TipoDeSerie = TipoSeries.SerieString
                        Case -1
                            ValoresX(j) = "Año Promedio"
                            TipoDeSerie = TipoSeries.SerieString

                        Case -2
                            Select Case Periodo
                                Case 0
                                    ' The key text is joined with a fixed year of 2000, so the
                                    ' averaged points share one year and sort by month.
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(0, InicioSiguiente) & "-2000")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM"
                                    TipoDeSerie = TipoSeries.SerieMensual
                                Case 1
                                    ValoresX(j) = "Año Promedio"
                                    TipoDeSerie = TipoSeries.SerieString
                            End Select

                        Case -3
                            Select Case Periodo
                                Case 0
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(0, InicioSiguiente) & "-1-2000")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "dd"
                                    TipoDeSerie = TipoSeries.SerieMensual
                                Case 1
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(1, InicioSiguiente) & "-2000")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM"
                                    TipoDeSerie = TipoSeries.SerieMensual
                                Case 2
                                    ValoresX(j) = "Año Promedio"
                                    TipoDeSerie = TipoSeries.SerieString
                            End Select

                        Case -4

                        Case -5

                        Case -8
                            Select Case Periodo
                                Case 0
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(0, InicioSiguiente) & ":00")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "hh:mm"
                                    TipoDeSerie = TipoSeries.SerieHoraria
                                Case 1
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(1, InicioSiguiente) & "-1-2000")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "dd"
                                    TipoDeSerie = TipoSeries.SerieMensual
                                Case 2
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(2, InicioSiguiente) & "-2000")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM"
                                    TipoDeSerie = TipoSeries.SerieMensual
                                Case 3
                                    ValoresX(j) = "Año Promedio"
                                    TipoDeSerie = TipoSeries.SerieString
                            End Select

                        Case -9

                        Case -15, -12, -11
                            Select Case Periodo
                                Case 0
                                    ValoresX(j) = Convert.ToDateTime(ValoresSeparador(0, InicioSiguiente) & "-2000")
                                    Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "MMMM"
                                    TipoDeSerie = TipoSeries.SerieMensual
                                Case 1
                                    ValoresX(j) = "Año Promedio"
                                    TipoDeSerie = TipoSeries.SerieString
                            End Select

                        ' Leaves the whole method, as in the summing branch: the grouping is reset
                        ' to none and the remaining series and the layout are left as they are.
                        Case -14
                            TipoAcum = 0
                            PeriodAcum = 0
                            Exit Sub

                        Case -13

                        Case Else
                            EtiquetasX(j) = ValoresSeparador(Periodo, InicioSiguiente)

                    End Select

                    ' Any period but the last row of DameTitulosAcumula uses the scan by key; the
                    ' last row folds the whole series into one averaged point instead.
                    If (LectorDatos.DameTitulosAcumula.Length - 1 <> Periodo) Then

                        ' Runs are counted in muestreoVeces. Example: monthly keys 1..12 over two
                        ' years, pass for key 1 from position 0: a match at 0, then position 1
                        ' ends the first run and becomes InicioSiguiente; a match at 12, and
                        ' position 13 ends the second run, so the total is divided by 2.
                        For ii = InicioSiguiente To Serie.Length - 1
                            If ValoresSeparador(Periodo, ii) = ValorNew Then
                                ValoresY(j) += CDbl(Serie(ii))
                                ' A run reaching the last point has no later different key to
                                ' close it, so it is counted here.
                                If ii = Serie.Length - 1 Then
                                    muestreoVeces += 1
                                End If

                            Else
                                If trozo Then
                                    muestreoVeces += 1
                                    InicioSiguiente = ii
                                    trozo = False
                                ElseIf ValoresSeparador(Periodo, ii - 1) = ValorNew Then
                                    muestreoVeces += 1
                                End If
                            End If
                        Next

                    Else
                        ' Adds every value and counts key changes plus one as runs. Example: keys
                        ' 2000, 2000, 2001, 2001 with values 1..4 give 10 / 2 = 5.
                        ValoresY(j) += CDbl(Serie(0))
                        For ii = 1 To Serie.Length - 1
                            If ValoresSeparador(Periodo, ii) = ValoresSeparador(Periodo, ii - 1) Then
                                '----------Están en el mismo año---------------
                                ValoresY(j) += CDbl(Serie(ii))
                            Else
                                ValoresY(j) += CDbl(Serie(ii))
                                muestreoVeces += 1
                            End If
                        Next
                        muestreoVeces += 1

                    End If


                    ' The divisor is the number of runs found in the pass, so each point is the
                    ' average per run of the summed values.
                    ValoresY(j) = ValoresY(j) / muestreoVeces

                    j += 1
                    muestreoVeces = 0
                    ValorNew = ValoresSeparador(Periodo, InicioSiguiente)
                    ' Stops once the next key wraps back to the first one, or when no new start
                    ' was found; InicioActual keeps the previous start so the latter can be
                    ' detected.
                    If ValorNew = ValorIni Or InicioSiguiente = InicioActual Then
                        Terminado = True
                    End If
                    InicioActual = InicioSiguiente

                End While


            End If

            '----------Reordenar las series en caso de tener alguna mas moderna que otra-----
            Dim CopiaY() As Double = New Double(ValoresY.Length - 1) {}
            Dim FechasX() As DateTime = New DateTime(ValoresX.Length - 1) {}

            ValoresY.CopyTo(CopiaY, 0)

            ' When an entry of ValoresX cannot be stored as a DateTime, as with the text "Año
            ' Promedio", the copy throws and the reordering is skipped.
            Try
                ValoresX.CopyTo(FechasX, 0)
            Catch ex As Exception
                GoTo Terminar
            End Try

            ' Rotates both arrays so the earliest date comes first. Example: averaged months built
            ' from an October start, Oct..Dec then Jan..Sep, all in 2000, give PosPrimera 3 and come
            ' out as Jan..Dec.
            Dim FechaMinima As DateTime = FechasX(0)
            Dim PosPrimera As Integer = 0
            For i = 1 To FechasX.Length - 1
                If DateTime.Compare(FechasX(i), FechaMinima) < 0 Then
                    FechaMinima = FechasX(i)
                    PosPrimera = i
                End If
            Next

            For i = 0 To FechasX.Length - 1
                If i < (FechasX.Length - PosPrimera) Then
                    ValoresY(i) = CopiaY(PosPrimera + i)
                    ValoresX(i) = FechasX(PosPrimera + i)
                Else
                    ValoresY(i) = CopiaY(i - (FechasX.Length - PosPrimera))
                    ValoresX(i) = FechasX(i - (FechasX.Length - PosPrimera))
                End If

            Next
            CopiaY = Nothing
            FechasX = Nothing
            '----------Colocar según año hidrológico si es necesario---------------
            If Agrupacion = 1 And MesHidrol > 0 Then
                ReDim CopiaY(ValoresY.Length - 1)
                ReDim FechasX(ValoresX.Length - 1)

                ValoresY.CopyTo(CopiaY, 0)
                Try
                    ValoresX.CopyTo(FechasX, 0)
                Catch ex As Exception

                End Try
                ' Example with MesHidrol 10: 12 - 9 = 3, so slots 0..2 take October to December,
                ' and slots 3..11 take January to September with one year added, so the dates keep
                ' rising.
                For i = 0 To FechasX.Length - 1
                    If i < (12 - (MesHidrol - 1)) Then
                        ValoresY(i) = CopiaY(MesHidrol - 1 + i)
                        ValoresX(i) = FechasX(MesHidrol - 1 + i)
                    Else
                        ValoresY(i) = CopiaY(i - (12 - (MesHidrol - 1)))
                        ValoresX(i) = FechasX(i - (12 - (MesHidrol - 1))).AddYears(1)
                    End If
                Next

            End If

            '-------------------Fin del Reordenar las series--------------------------------
Terminar:
            ' Points are rebuilt from scratch. CodFecha 0 labels every point "Valor Promedio",
            ' positive codes use the text labels, and negative codes use the X values.
            Chart1.Series(k).Points.Clear()
            If CodFecha = 0 Then
                For j = 0 To ValoresY.Length - 1
                    Chart1.Series(k).Points.AddXY("Valor Promedio", New Object() {ValoresY(j)})
                Next
            ElseIf CodFecha > 0 Then
                For j = 0 To ValoresY.Length - 1
                    Chart1.Series(k).Points.AddXY(EtiquetasX(j), New Object() {ValoresY(j)})
                Next
            Else
                For j = 0 To ValoresY.Length - 1
                    Chart1.Series(k).Points.AddXY(ValoresX(j), New Object() {ValoresY(j)})
                Next
            End If

            ValoresX = Nothing
            ValoresSeparador = Nothing
            ValoresY = Nothing
            Serie = Nothing
        Next

        ' The layout follows the series kind set by the last series processed in the loop.
        AjustarDisenyo(TipoDeSerie)

        ' Fixes the X range to the first and last points of series 0, which assumes that series 0
        ' has points and that they are in X order. Text X values, all 0, have no range to fix and
        ' return it to automatic, which a previous grouping may have fixed.
        Chart1.ChartAreas.Item(0).AxisX.Minimum = Double.NaN
        Chart1.ChartAreas.Item(0).AxisX.Maximum = Double.NaN
        If Chart1.Series(0).Points(0).XValue < Chart1.Series(0).Points(Chart1.Series(0).Points.Count() - 1).XValue Then
            Chart1.ChartAreas.Item(0).AxisX.Minimum = Chart1.Series(0).Points(0).XValue
            Chart1.ChartAreas.Item(0).AxisX.Maximum = Chart1.Series(0).Points(Chart1.Series(0).Points.Count() - 1).XValue
        End If
    End Sub

    ''' <summary>
    ''' Writes the chart's series, styles, titles and grouping to rutaArchivo, one tag per line, in
    ''' the order CargaTemp and the template loader read them. The original markers of selected
    ''' series are restored first, so the highlight square is not saved as their style.
    ''' </summary>
    Public Sub GuardaTemp(ByVal rutaArchivo As String)
        Dim linea As String = ""
        Try
            ' With no selection, the single "" entry makes the lookup throw, and the Try skips the
            ' rest of this block.
            For j = 0 To SerieSeleccionada.Length - 1
                Chart1.Series.Item(SerieSeleccionada(j)).MarkerStyle = MarcadorSeleccionada(j)
            Next
            ReDim SerieSeleccionada(0)
            ReDim MarcadorSeleccionada(0)
        Catch ex As Exception

        End Try

        Try
            ' False overwrites any existing file.
            Using sw As New System.IO.StreamWriter(rutaArchivo, False)
                sw.WriteLine("<EGRAF>")
                linea = "<ARCHIVO>" & Arch1 & "</ARCHIVO>"
                sw.WriteLine(linea)
                If Arch2 <> "" Then
                    linea = "<ARCHIVO2>" & Arch2 & "</ARCHIVO2>"
                    sw.WriteLine(linea)
                End If
                sw.WriteLine("<SERIES>")
                linea = "<NUMERO>" & Chart1.Series.Count & "</NUMERO>"
                sw.WriteLine(linea)

                For i = 0 To Chart1.Series.Count() - 1
                    linea = "<NOMBRE>" & Chart1.Series.Item(i).Name & "</NOMBRE>"
                    sw.WriteLine(linea)
                    ' Serie_Resultado(i) belongs to series i, so the result number is stored next
                    ' to its series name.
                    linea = "<RESULTADO>" & Serie_Resultado(i) & "</RESULTADO>"
                    sw.WriteLine(linea)
                    ' Concatenation writes the chart type as its number, which the loaders read
                    ' back with Convert.ToInt32.
                    linea = "<TIPO_GRAF>" & Chart1.Series.Item(i).ChartType & "</TIPO_GRAF>"
                    sw.WriteLine(linea)

                    ' ToString gives the member name, so only Line series write TIPO_LIN and only
                    ' Point series write TIPO_PUNTO; the loaders count these tags separately.
                    If Chart1.Series.Item(i).ChartType.ToString() = "Line" Then
                        linea = "<TIPO_LIN>" & Chart1.Series.Item(i).BorderDashStyle & "</TIPO_LIN>"
                        sw.WriteLine(linea)
                    End If

                    If Chart1.Series.Item(i).ChartType.ToString() = "Point" Then
                        linea = "<TIPO_PUNTO>" & Chart1.Series.Item(i).MarkerStyle & "</TIPO_PUNTO>"
                        sw.WriteLine(linea)
                    End If

                    linea = "<EJE>" & Chart1.Series.Item(i).YAxisType & "</EJE>"
                    sw.WriteLine(linea)

                    ' Palette colors are written into the series first, so series with an
                    ' automatic color still save a real ARGB value.
                    Chart1.ApplyPaletteColors()
                    linea = "<COLOR>" & Chart1.Series.Item(i).Color.ToArgb() & "</COLOR>"
                    sw.WriteLine(linea)
                Next

                sw.WriteLine("</SERIES>")

                If Chart1.ChartAreas("ChartArea1").AxisX.Title <> "" Then
                    linea = "<EJE_X>" & Chart1.ChartAreas("ChartArea1").AxisX.Title & "</EJE_X>"
                    sw.WriteLine(linea)
                End If


                If Chart1.ChartAreas("ChartArea1").AxisY.Title <> "" Then
                    linea = "<EJE_Y>" & Chart1.ChartAreas("ChartArea1").AxisY.Title & "</EJE_Y>"
                    sw.WriteLine(linea)
                End If

                If Chart1.Titles.Count() > 0 Then
                    linea = "<TITULO>" & Chart1.Titles.Item(0).Text & "</TITULO>"
                    sw.WriteLine(linea)
                End If
                ' The grouping state is saved even when it is zero, and the loader uses the zeros
                ' to skip regrouping.
                linea = "<PERIOACUM>" & PeriodAcum & "</PERIOACUM>"
                sw.WriteLine(linea)
                linea = "<TIPOACUM>" & TipoAcum & "</TIPOACUM>"
                sw.WriteLine(linea)
                linea = "<MESHIDRO>" & MesHidrol & "</MESHIDRO>"
                sw.WriteLine(linea)
                sw.WriteLine("</EGRAF>")
                sw.Close()
            End Using


        Catch ex As Exception
            ' Write errors are shown to the user, and the partial file is left as written.
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the chart from a file written by GuardaTemp and returns False when the file, its
    ''' result paths or its contents cannot be used. Failures after the series are first set up
    ''' leave every panel disabled.
    ''' </summary>
    Public Function CargaTemp(ByVal rutaArchivo As String) As Boolean
        Dim linea As String = ""
        Dim Numserie As Integer
        Dim ColorSerie As Color
        Dim ContLineas As Integer = 0
        Dim ContPuntos As Integer = 0
        Dim LecturaOk As Boolean = False

        ' Cleared so that the growth loop below starts from the first slot.
        Serie_Resultado = Nothing

        Try

            LectorPlantilla = New GestorDeDatos.LectorXML
            If LectorPlantilla.Lee(rutaArchivo) = False Then
                Return False
            End If

            linea = LectorPlantilla.DameValor("ARCHIVO", 0)
            Arch1 = linea

            ' An empty value and the text "False" are both treated as a missing ARCHIVO tag.
            If Arch1 = "" Or Arch1 = "False" Then
                Return False
            End If

            ' Giving the reader a path loads that result file; LecturaCorrecta then reports
            ' whether the load succeeded.
            LectorDatos.RutaArchivResult(0) = Arch1

            LecturaOk = LectorDatos.LecturaCorrecta
            If LecturaOk = False Then
                DeshabilitarModulos()
                Return False
            End If

            linea = LectorPlantilla.DameValor("ARCHIVO2", 0)
            Arch2 = linea

            ' ARCHIVO2 is optional and is loaded into the reader's second slot only when present.
            If Arch2 <> "" And Arch2 <> "False" Then
                LectorDatos.RutaArchivResult(1) = Arch2
                LecturaOk = LectorDatos.LecturaCorrecta
                If LecturaOk = False Then
                    MsgBox(My.Resources.ObserIncorr2, , My.Resources.Atencion)
                    DeshabilitarModulos()
                    Return False
                End If
            End If

            ' LimpiarGrafico also resets the grouping state, the selection and the duplicate
            ' counter before the series are added.
            LimpiarGrafico()

            AjustarDisenyo(LectorDatos.TipoSerie)

            linea = LectorPlantilla.DameValor("NUMERO", 0)
            Numserie = Convert.ToInt32(linea)

            For i = 0 To Numserie - 1
                linea = LectorPlantilla.DameValor("NOMBRE", i)
                Chart1.Series.Add(linea)
                linea = LectorPlantilla.DameValor("RESULTADO", i)
                Dim Lsize As Integer
                Try
                    Lsize = Serie_Resultado.Length
                Catch ex As Exception
                    Lsize = 0
                End Try
                ' Same growth pattern as AnyadirSerie: one slot is added per series, and i is
                ' always the new last slot.
                ReDim Preserve Serie_Resultado(Lsize)
                Serie_Resultado(i) = Convert.ToInt32(linea)

                Dim Leyenda As Object = LectorDatos.DameLeyendaX(Convert.ToInt32(linea))
                Dim Serie As String() = LectorDatos.DameSerie(Convert.ToInt32(linea))
                For j = 0 To Leyenda.Length - 1
                    Chart1.Series.Item(i).Points.AddXY(Leyenda(j), New Object() {Serie(j)})
                Next

                Chart1.Series.Item(i).BorderWidth = 2
                Chart1.Series.Item(i).ToolTip = "#VALX - #VALY"

                linea = LectorPlantilla.DameValor("TIPO_GRAF", i)
                ' The stored number is turned back into a SeriesChartType by implicit conversion.
                Chart1.Series.Item(i).ChartType = Convert.ToInt32(linea)


                ' ContLineas and ContPuntos count the Line and Point series read so far, matching
                ' the order in which GuardaTemp wrote TIPO_LIN and TIPO_PUNTO.
                If Chart1.Series.Item(i).ChartType = DataVisualization.Charting.SeriesChartType.Line Then
                    linea = LectorPlantilla.DameValor("TIPO_LIN", ContLineas)
                    ContLineas += 1
                    ' The stored number text is converted implicitly to the dash style; the marker
                    ' style below works the same way.
                    Chart1.Series.Item(i).BorderDashStyle = linea
                ElseIf Chart1.Series.Item(i).ChartType = DataVisualization.Charting.SeriesChartType.Point Then
                    linea = LectorPlantilla.DameValor("TIPO_PUNTO", ContPuntos)
                    ContPuntos += 1
                    Chart1.Series.Item(i).MarkerStyle = linea
                End If

                linea = LectorPlantilla.DameValor("EJE", i)
                Chart1.Series.Item(i).YAxisType = Convert.ToInt32(linea)

                linea = LectorPlantilla.DameValor("COLOR", i)
                ' The ARGB text is converted implicitly to an Integer for Color.FromArgb.
                ColorSerie = Color.FromArgb(linea)

                Chart1.Series.Item(i).Color = ColorSerie
            Next

            linea = LectorPlantilla.DameValor("EJE_X", 0)

            ' Missing axis and title tags leave the chart's titles empty, as LimpiarGrafico set
            ' them.
            If linea <> Nothing And linea <> "False" Then

                Chart1.ChartAreas("ChartArea1").AxisX.Title = linea
                Dim Fuente As New Font("Comic Sanz MS", 8, FontStyle.Bold)
                Chart1.ChartAreas("ChartArea1").AxisX.TitleFont = Fuente

            End If

            linea = LectorPlantilla.DameValor("EJE_Y", 0)

            If linea <> Nothing And linea <> "False" Then

                Chart1.ChartAreas("ChartArea1").AxisY.Title = linea
                Dim Fuente As New Font("Comic Sanz MS", 8, FontStyle.Bold)
                Chart1.ChartAreas("ChartArea1").AxisY.TitleFont = Fuente
                Chart1.ChartAreas("ChartArea1").AxisY.TextOrientation = TextOrientation.Rotated270

            End If

            linea = LectorPlantilla.DameValor("TITULO", 0)

            If linea <> Nothing And linea <> "False" Then
                If Chart1.Titles.Count() = 0 Then
                    Chart1.Titles.Add("Grafico")
                End If

                Dim Fuente As New Font("Comic Sanz MS", 12, FontStyle.Bold)
                Chart1.Titles.Item(0).Font = Fuente

                Chart1.Titles.Item(0).Text = linea

            End If

            ' The fields PeriodAcum, TipoAcum and MesHidrol are set by CrearNuevoGraf, or stay 0
            ' from LimpiarGrafico.
            Dim PeriodAcumLeido As Integer = CInt(LectorPlantilla.DameValor("PERIOACUM", 0))
            Dim TipoAcumLeido As Integer = CInt(LectorPlantilla.DameValor("TIPOACUM", 0))
            Dim MesHidrolLeido As Integer = CInt(LectorPlantilla.DameValor("MESHIDRO", 0))

            ' Files saved without grouping only set the window title; the others regroup every
            ' series through CrearNuevoGraf.
            If PeriodAcumLeido = 0 And TipoAcumLeido = 0 Then
                Me.ParentForm.Text = TituloParentForm
            Else
                CrearNuevoGraf(PeriodAcumLeido, TipoAcumLeido, MesHidrolLeido)
            End If

            '-----------------------------------------------------------------------
            Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
            Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True


        Catch ex As Exception
            ' Any error while building the chart clears it and disables every panel.
            DeshabilitarModulos()
            Return False
        End Try

        Return True


    End Function

    ''' <summary>
    ''' Clears the chart and disables all six panels. None of these calls is guarded, so every panel
    ''' must be assigned.
    ''' </summary>
    Public Sub DeshabilitarModulos()
        LimpiarGrafico()
        ModuleAdd.Enabled = False
        ModuleDisenyo.Enabled = False
        ModuleEdicion.Enabled = False
        ModuleAnalisis.Enabled = False
        ModuleResumenes.Enabled = False
        ModuleObservados.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the current chart from its files: the state is saved to TempRefresh.gat next to
    ''' Arch1, read back with CargaTemp while LectorDatos.refrescar is True, and the panels' load
    ''' routines run again. The temporary file is deleted whatever the outcome.
    ''' </summary>
    Private Sub BT_Refresh_Click(sender As System.Object, e As System.EventArgs) Handles BT_Refresh.Click

        ' The parent form is disabled for the whole reload and enabled again at the end, even
        ' after errors, since those are caught.
        Me.ParentForm.Enabled = False
        GuardaTemp(IO.Path.GetDirectoryName(Arch1) & IO.Path.DirectorySeparatorChar & "TempRefresh.gat")

        LectorDatos.refrescar = True

        Try

            If CargaTemp(IO.Path.GetDirectoryName(Arch1) & IO.Path.DirectorySeparatorChar & "TempRefresh.gat") Then
                ' The panels reload only after a successful CargaTemp, so their lists match the
                ' rebuilt series.
                ModuleEdicion.Charter_Edicion_Load()
                ModuleAdd.Charter_Add_Load()
                ModuleObservados.Charter_Observados_Load()
                ModuleDisenyo.Charter_Opciones_Load()
                ModuleAnalisis.Charter_Analisis_Load()
            Else
                CambiarMensaje = My.Resources.ProblemRefreshGraf
                DeshabilitarModulos()
            End If

        Catch ex As Exception

        End Try

        Try
            IO.File.Delete(IO.Path.GetDirectoryName(Arch1) & IO.Path.DirectorySeparatorChar & "TempRefresh.gat")
        Catch ex As Exception

        End Try

        LectorDatos.refrescar = False
        Me.ParentForm.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns the chart to its empty state: no series or titles, zoom and axis limits on
    ''' automatic, no selection, no grouping, and the panels' fields blanked.
    ''' </summary>
    Public Sub LimpiarGrafico()
        Chart1.Series.Clear()
        Chart1.Titles.Clear()

        Chart1.ChartAreas("ChartArea1").AxisX.Title = ""
        Chart1.ChartAreas("ChartArea1").AxisY.Title = ""

        '-------------------------Restablecer el Cursor--------------------
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = False
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = False

        Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset()
        Chart1.ChartAreas(0).AxisX2.ScaleView.ZoomReset()

        Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset()
        Chart1.ChartAreas(0).AxisY2.ScaleView.ZoomReset()

        ' Double.NaN puts each axis limit back on automatic scaling.
        Chart1.ChartAreas(0).AxisY.Minimum = Double.NaN
        Chart1.ChartAreas(0).AxisY.Maximum = Double.NaN
        Chart1.ChartAreas(0).AxisY2.Minimum = Double.NaN
        Chart1.ChartAreas(0).AxisY2.Maximum = Double.NaN
        Chart1.ChartAreas(0).AxisX.Minimum = Double.NaN
        Chart1.ChartAreas(0).AxisX.Maximum = Double.NaN

        '------------------------------------------------------------------
        BT_Refresh.Enabled = True
        BT_Table.Enabled = True

        Try
            ModuleDisenyo.TB_Titulo.Text = LectorDatos.DameTituloVentana
            ModuleDisenyo.TB_X.Text = ""
            ModuleDisenyo.TB_Y.Text = ""

        Catch ex As Exception

        End Try

        PeriodAcum = 0
        TipoAcum = 0
        Serie_Resultado = Nothing
        ContadorRepetidas = 1

        ' The selection starts as a single "" entry, which MouseDown and KeyDown read as nothing
        ' selected.
        ReDim SerieSeleccionada(0)
        SerieSeleccionada(0) = ""
        ReDim MarcadorSeleccionada(0)

        ' No context menu is attached to the chart; MouseDown opens its menus at a computed screen
        ' point instead.
        Chart1.ContextMenuStrip = Nothing

        Try
            ModuleEdicion.CB_Series.Items.Clear()
            ModuleEdicion.PuestaEnBlanco()
        Catch ex As Exception

        End Try

        CambiarMensaje = ""
    End Sub

    ''' <summary>
    ''' Sets the window title base and the X interval type for the series kind, then applies the
    ''' fixed grid, cursor, scrollbar and legend styling. It reads LectorDatos, so the reader must
    ''' be assigned first.
    ''' </summary>
    Public Sub AjustarDisenyo(ByVal tiposSerie As Integer)

        TituloParentForm = "Graficos AquaTool -- " & LectorDatos.DameTituloVentana

        Select Case tiposSerie
            Case TipoSeries.SerieDiaria
                Chart1.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Days
            Case TipoSeries.SerieMensual
                Chart1.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Months
            Case TipoSeries.SerieAnual
                Chart1.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Years
            Case TipoSeries.SerieHoraria
                Chart1.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Hours
            Case TipoSeries.SerieString
                Chart1.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Auto
        End Select

        ' VariableCount lets the number of X intervals change with the chart size; CopiarSeries
        ' changes this only while it serializes.
        Chart1.ChartAreas(0).AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount

        Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.Black

        Chart1.ChartAreas(0).AxisX.LineColor = Color.Black
        Chart1.ChartAreas(0).AxisY.LineColor = Color.Black

        Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.Black
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = ChartDashStyle.Dot

        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineColor = Color.Black
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineDashStyle = ChartDashStyle.Dash
        Chart1.ChartAreas(0).AxisY2.LineColor = Color.Black

        Chart1.ChartAreas(0).AxisX.LabelStyle.Angle = -45

        ' The axis views are set as not zoomable here; ZoomIn, ZoomOut and the mouse wheel set
        ' ScaleView sizes and ranges from code.
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = False
        Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = False
        Chart1.ChartAreas(0).AxisY2.ScaleView.Zoomable = False

        Chart1.ChartAreas(0).CursorX.AutoScroll = True
        Chart1.ChartAreas(0).CursorY.AutoScroll = True

        Chart1.ChartAreas(0).AxisX.IsMarginVisible = False
        Chart1.ChartAreas(0).AxisX2.IsMarginVisible = False
        Chart1.ChartAreas(0).AxisY.IsMarginVisible = True
        Chart1.ChartAreas(0).AxisY2.IsMarginVisible = True

        ' Selection areas and cursor lines are drawn transparent, so range selection leaves no
        ' visible mark.
        Chart1.ChartAreas(0).CursorX.SelectionColor = System.Drawing.Color.Transparent
        Chart1.ChartAreas(0).CursorY.SelectionColor = System.Drawing.Color.Transparent

        Chart1.ChartAreas(0).CursorX.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorX.IntervalOffsetType = DateTimeIntervalType.Auto

        Chart1.ChartAreas(0).CursorY.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorX.LineColor = Color.Transparent
        Chart1.ChartAreas(0).CursorY.LineColor = Color.Transparent

        Chart1.ChartAreas(0).AxisX.ScrollBar.Size = 10
        Chart1.ChartAreas(0).AxisX2.ScrollBar.Size = 10
        Chart1.ChartAreas(0).AxisY.ScrollBar.Size = 10
        Chart1.ChartAreas(0).AxisY2.ScrollBar.Size = 10

        Chart1.ChartAreas(0).AxisX.ScrollBar.IsPositionedInside = False
        Chart1.ChartAreas(0).AxisY.ScrollBar.IsPositionedInside = False
        Chart1.ChartAreas(0).AxisX2.ScrollBar.IsPositionedInside = False
        Chart1.ChartAreas(0).AxisY2.ScrollBar.IsPositionedInside = False

        Chart1.ChartAreas(0).AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
        Chart1.ChartAreas(0).AxisY2.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
        Chart1.ChartAreas(0).AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
        Chart1.ChartAreas(0).AxisX2.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

        Chart1.ChartAreas(0).AxisX.ScrollBar.ButtonColor = Color.LightGray
        Chart1.ChartAreas(0).AxisX.ScrollBar.BackColor = Color.LightGray
        Chart1.ChartAreas(0).AxisY.ScrollBar.ButtonColor = Color.LightGray
        Chart1.ChartAreas(0).AxisY.ScrollBar.BackColor = Color.LightGray
        Chart1.ChartAreas(0).AxisY2.ScrollBar.ButtonColor = Color.LightGray
        Chart1.ChartAreas(0).AxisY2.ScrollBar.BackColor = Color.LightGray

        ' The legend is named "Leyenda"; on a later call the name is already taken, Add throws,
        ' and the styling lines are skipped.
        Try
            Chart1.Legends.Add("Leyenda")
            Chart1.Legends.Item(0).Alignment = StringAlignment.Center
            Chart1.Legends.Item(0).Docking = Docking.Bottom
            Chart1.Legends.Item(0).BorderColor = Color.RoyalBlue
            Chart1.Legends.Item(0).BorderDashStyle = ChartDashStyle.Solid
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Shrinks the visible range of each axis by a factor of 1.5 per call. Nothing happens when
    ''' there are no series.
    ''' </summary>
    Public Sub ZoomIn()
        If Chart1.Series.Count() = 0 Then
            Exit Sub
        End If
        ' On the first zoom each view size is seeded from its axis Maximum, and SinZoom then stays
        ' False until a full reset.
        If SinZoom = True Then
            Chart1.ChartAreas(0).AxisX.ScaleView.Size = Chart1.ChartAreas(0).AxisX.Maximum
            Chart1.ChartAreas(0).AxisX2.ScaleView.Size = Chart1.ChartAreas(0).AxisX2.Maximum

            Chart1.ChartAreas(0).AxisY.ScaleView.Size = Chart1.ChartAreas(0).AxisY.Maximum
            Chart1.ChartAreas(0).AxisY2.ScaleView.Size = Chart1.ChartAreas(0).AxisY2.Maximum
            SinZoom = False
        End If
        Dim new_size As Double
        ' Example: 100 / 1.5 = 66.67.
        new_size = Chart1.ChartAreas(0).AxisX.ScaleView.Size / (1.5)
        Chart1.ChartAreas(0).AxisX.ScaleView.Size = new_size
        ' The secondary axes shrink only when their view size is positive.
        If Chart1.ChartAreas(0).AxisX2.ScaleView.Size > 0 Then
            new_size = Chart1.ChartAreas(0).AxisX2.ScaleView.Size / (1.5)
            Chart1.ChartAreas(0).AxisX2.ScaleView.Size = new_size
        End If

        new_size = Chart1.ChartAreas(0).AxisY.ScaleView.Size / (1.5)
        Chart1.ChartAreas(0).AxisY.ScaleView.Size = new_size
        If Chart1.ChartAreas(0).AxisY2.ScaleView.Size > 0 Then
            new_size = Chart1.ChartAreas(0).AxisY2.ScaleView.Size / (1.5)
            Chart1.ChartAreas(0).AxisY2.ScaleView.Size = new_size
        End If

    End Sub

    ''' <summary>
    ''' Grows each visible range by 1.55 per call. When the X view reaches its axis Maximum, the X
    ''' zoom is reset and SinZoom turns True; the Y views are capped at their Maximum instead.
    ''' </summary>
    Public Sub ZoomOut()

        If Chart1.Series.Count() = 0 Then
            Exit Sub
        End If
        If SinZoom <> True Then
            Dim new_size As Double
            ' Grows by 1.55, not 1.5. Example: 66.67 becomes 103.33; that is past a Maximum of
            ' 100, so the reset below runs.
            new_size = Chart1.ChartAreas(0).AxisX.ScaleView.Size * (1.55)
            Chart1.ChartAreas(0).AxisX.ScaleView.Size = new_size
            If Chart1.ChartAreas(0).AxisX2.ScaleView.Size > 0 Then
                new_size = Chart1.ChartAreas(0).AxisX2.ScaleView.Size * (1.55)
                Chart1.ChartAreas(0).AxisX2.ScaleView.Size = new_size
            End If

            new_size = Chart1.ChartAreas(0).AxisY.ScaleView.Size * (1.55)
            Chart1.ChartAreas(0).AxisY.ScaleView.Size = new_size
            If Chart1.ChartAreas(0).AxisY2.ScaleView.Size > 0 Then
                new_size = Chart1.ChartAreas(0).AxisY2.ScaleView.Size * (1.55)
                Chart1.ChartAreas(0).AxisY2.ScaleView.Size = new_size
            End If

            ' Reaching the X axis Maximum undoes the X zoom completely and marks the chart as
            ' unzoomed.
            If Chart1.ChartAreas(0).AxisX.ScaleView.Size >= Chart1.ChartAreas(0).AxisX.Maximum Then
                Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset()
                SinZoom = True
            End If
            If Chart1.ChartAreas(0).AxisX2.ScaleView.Size > 0 And Chart1.ChartAreas(0).AxisX2.ScaleView.Size >= Chart1.ChartAreas(0).AxisX2.Maximum Then
                Chart1.ChartAreas(0).AxisX2.ScaleView.ZoomReset()
                SinZoom = True
            End If

            If Chart1.ChartAreas(0).AxisY.ScaleView.Size >= Chart1.ChartAreas(0).AxisY.Maximum Then
                Chart1.ChartAreas(0).AxisY.ScaleView.Size = Chart1.ChartAreas(0).AxisY.Maximum
            End If
            If Chart1.ChartAreas(0).AxisY2.ScaleView.Size > 0 And Chart1.ChartAreas(0).AxisY2.ScaleView.Size >= Chart1.ChartAreas(0).AxisY2.Maximum Then
                Chart1.ChartAreas(0).AxisY2.ScaleView.Size = Chart1.ChartAreas(0).AxisY2.Maximum
            End If
            ' After zooming out, the view is scrolled back to the X Minimum and to 0 on both Y
            ' axes.
            Chart1.ChartAreas(0).AxisX.ScaleView.Position = Chart1.ChartAreas(0).AxisX.Minimum
            Chart1.ChartAreas(0).AxisY.ScaleView.Position = 0
            Chart1.ChartAreas(0).AxisY2.ScaleView.Position = 0
        End If

    End Sub

    ''' <summary>
    ''' Undoes up to 1000 zoom steps on all four axes and clears both zoom trackers: SinZoom for the
    ''' buttons and contaZoom for the wheel.
    ''' </summary>
    Public Sub ZoomToExtend()

        If Chart1.Series.Count = 0 Then
            Exit Sub
        End If

        Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset(1000)
        Chart1.ChartAreas(0).AxisX2.ScaleView.ZoomReset(1000)

        Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset(1000)
        Chart1.ChartAreas(0).AxisY2.ScaleView.ZoomReset(1000)
        SinZoom = True
        contaZoom = 0

    End Sub

    ''' <summary>
    ''' The scrollbar's reset button goes through ZoomToExtend, so the zoom trackers are reset as
    ''' well; IsHandled stops the chart's own reset.
    ''' </summary>
    Private Sub Chart1_AxisScrollBarClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ScrollBarEventArgs) Handles Chart1.AxisScrollBarClicked
        If e.ButtonType = System.Windows.Forms.DataVisualization.Charting.ScrollBarButtonType.ZoomReset Then
            e.IsHandled = True
            ZoomToExtend()
        End If

    End Sub

    ''' <summary>
    ''' Wheel zoom level, moved in steps of 0.05 and kept between 0 and 0.8.
    ''' </summary>
    Private contaZoom As Double = 0
    ''' <summary>
    ''' The view is set to the range from Coord * (0.05 + contaZoom) to Coord * (1.95 - contaZoom),
    ''' which is centered on the value under the pointer. Example: CoordX 100 with contaZoom 0.05
    ''' gives 10 to 190; at 0.8 it gives 85 to 115.
    ''' </summary>
    Private Sub Chart1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseWheel
        If Zoomable = False Then
            Exit Sub
        End If

        Dim Sentido As Integer = Math.Sign(e.Delta) '(1 para arriba, -1 para abajo)
        ' PixelPositionToValue returns a Double, which is rounded to an Integer here.
        Dim CoordY As Integer = Chart1.ChartAreas(0).AxisY.PixelPositionToValue(e.Y)
        Dim CoordX As Integer = Chart1.ChartAreas(0).AxisX.PixelPositionToValue(e.X)
        If Sentido > 0 Then
            contaZoom += 0.05
            ' Past 0.8 the level is capped and the view is left as it is.
            If contaZoom > 0.8 Then
                contaZoom = 0.8
                Exit Sub
            End If
        ElseIf Sentido < 0 Then
            contaZoom -= 0.05
            ' Scrolling down to 0 or below undoes all zoom instead of setting a range.
            If contaZoom <= 0 Then
                ZoomToExtend()
                contaZoom = 0
                Exit Sub
            End If
        End If

        ' Only positive axis values zoom, since the range is built by multiplying the value under
        ' the pointer.
        If CoordX > 0 Then
            Chart1.ChartAreas(0).AxisX.ScaleView.Zoom((CoordX * (0.05 + contaZoom)), (CoordX * (1.95 - contaZoom)))
        End If
        If CoordY > 0 Then
            Chart1.ChartAreas(0).AxisY.ScaleView.Zoom((CoordY * (0.05 + contaZoom)), (CoordY * (1.95 - contaZoom)))
        End If

    End Sub

    ''' <summary>
    ''' Sets the chart type matching the number in tipo; any number outside these six cases leaves
    ''' the type unchanged.
    ''' </summary>
    Public Sub CambiaTipoGrafico(ByVal serie As String, ByVal tipo As TipoGrafico)
        Select Case tipo
            Case SeriesChartType.Point
                Chart1.Series(serie).ChartType = SeriesChartType.Point
            Case SeriesChartType.Line
                Chart1.Series(serie).ChartType = SeriesChartType.Line
            Case SeriesChartType.Spline
                Chart1.Series(serie).ChartType = SeriesChartType.Spline
            Case SeriesChartType.Bar
                Chart1.Series(serie).ChartType = SeriesChartType.Bar
            Case SeriesChartType.Column
                Chart1.Series(serie).ChartType = SeriesChartType.Column
            Case SeriesChartType.StackedColumn100
                Chart1.Series(serie).ChartType = SeriesChartType.StackedColumn100
        End Select
    End Sub

    ''' <summary>
    ''' Sets the dash style matching the number in tipo; any other number leaves the style
    ''' unchanged.
    ''' </summary>
    Public Sub CambiaTipoLinea(ByVal serie As String, ByVal tipo As TipoLinea)
        Select Case tipo
            Case ChartDashStyle.Solid
                Chart1.Series(serie).BorderDashStyle = ChartDashStyle.Solid
            Case ChartDashStyle.Dash
                Chart1.Series(serie).BorderDashStyle = ChartDashStyle.Dash
            Case ChartDashStyle.DashDot
                Chart1.Series(serie).BorderDashStyle = ChartDashStyle.DashDot
            Case ChartDashStyle.DashDotDot
                Chart1.Series(serie).BorderDashStyle = ChartDashStyle.DashDotDot
            Case ChartDashStyle.Dot
                Chart1.Series(serie).BorderDashStyle = ChartDashStyle.Dot
        End Select
    End Sub

    ''' <summary>
    ''' Sets the marker matching the number in tipo; any other number leaves the marker unchanged.
    ''' </summary>
    Public Sub CambiaTipoPunto(ByVal serie As String, ByVal tipo As TipoPuntos)
        Select Case tipo
            Case MarkerStyle.Circle
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Circle
            Case MarkerStyle.Cross
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Cross

            Case MarkerStyle.Diamond
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Diamond

            Case MarkerStyle.Square
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Square

            Case MarkerStyle.Star10
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Star10

            Case MarkerStyle.Star4
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Star4

            Case MarkerStyle.Star5
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Star5

            Case MarkerStyle.Star6
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Star6

            Case MarkerStyle.Triangle
                Chart1.Series(serie).MarkerStyle = MarkerStyle.Triangle


        End Select
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' True shows the print dialog before printing.
        Chart1.Printing.Print(True)
    End Sub

    Private Sub ExportarImagenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarImagenToolStripMenuItem.Click
        Dim DialogoImagen As SaveFileDialog = New SaveFileDialog
        Dim ArchivoImagen As String
        With DialogoImagen
            .Title = My.Resources.NomGuardImagen
            .FileName = "Graph"
            .Filter = "JPG|*.jpg| PNG| *.png| GIF| *.gif| BMP| *.bmp"
            If .ShowDialog = DialogResult.OK Then
                ArchivoImagen = .FileName
            Else
                Exit Sub
            End If
        End With

        Dim extension As String = IO.Path.GetExtension(ArchivoImagen)

        ' The image format follows the extension, matched case-sensitively, so an extension such
        ' as ".JPG" or an unknown one saves as PNG.
        Select Case extension
            Case ".jpg"
                Chart1.SaveImage(ArchivoImagen, Imaging.ImageFormat.Jpeg)
            Case ".png"
                Chart1.SaveImage(ArchivoImagen, Imaging.ImageFormat.Png)
            Case ".gif"
                Chart1.SaveImage(ArchivoImagen, Imaging.ImageFormat.Gif)
            Case ".bmp"
                Chart1.SaveImage(ArchivoImagen, Imaging.ImageFormat.Bmp)
            Case Else
                Chart1.SaveImage(ArchivoImagen, Imaging.ImageFormat.Png)
        End Select
    End Sub

    ''' <summary>
    ''' Copies every series to the clipboard as tab-separated text: a line of table names, a line of
    ''' "Fechas" and series-name pairs, then one row per point with an X and Y pair for each series.
    ''' </summary>
    Private Sub CopiarAlPortapapelesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiarAlPortapapelesToolStripMenuItem.Click

        If Chart1.Series.Count() = 0 Then
            CambiarMensaje = My.Resources.NoSeriesExportar
            Exit Sub
        End If
        Dim datos As DataSet
        ' ExportSeriesValues gives one table per series, in series order, with X in column 0 and Y
        ' in column 1.
        datos = Chart1.DataManipulator.ExportSeriesValues()
        Dim Texto As String = ""
        For i = 0 To datos.Tables.Count - 1
            Texto = Texto & datos.Tables(i).TableName & vbTab & vbTab
        Next
        ' Removes the tab left after the last column of each line.
        Texto = Texto.TrimEnd(vbTab)
        Texto = Texto & vbCrLf

        For i = 0 To datos.Tables.Count - 1
            Texto = Texto & "Fechas" & vbTab & Chart1.Series.Item(i).Name & vbTab
        Next
        Texto = Texto.TrimEnd(vbTab)
        Texto = Texto & vbCrLf

        Try
            ' Rows are counted from the first table. If another series has fewer points, the
            ' indexing throws, and the user gets the "not copied" message instead.
            For i = 0 To datos.Tables(0).Rows.Count - 1
                For j = 0 To datos.Tables.Count - 1
                    Texto = Texto & datos.Tables(j).Rows(i).Item(0).ToString() & vbTab & datos.Tables(j).Rows(i).Item(1).ToString() & vbTab
                Next
                Texto = Texto.TrimEnd(vbTab)
                Texto = Texto & vbCrLf
            Next


            Clipboard.Clear()
            Clipboard.SetText(Texto)
        Catch ex As Exception
            CambiarMensaje = My.Resources.NoCopiado
            Exit Sub
        End Try


    End Sub

    Private Sub Chart1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chart1.Click
        ' Taking focus on click lets the chart receive the Delete key in Chart1_KeyDown.
        Chart1.Focus()
    End Sub

    ''' <summary>
    ''' Applies only the styles of a saved file (chart type, line or marker style, Y axis and color)
    ''' to the current series in order, leaving their data and names as they are. A file with fewer
    ''' series than the chart is refused.
    ''' </summary>
    Private Sub CargarPlantillaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarPlantillaToolStripMenuItem.Click
        Dim dialogo As OpenFileDialog = New OpenFileDialog()
        Dim archivo As String
        With dialogo
            .Title = My.Resources.SeleccionePlantilla
            If .ShowDialog() = DialogResult.OK Then
                archivo = .FileName
            Else
                Exit Sub
            End If
        End With

        LectorPlantilla = New GestorDeDatos.LectorXML
        If LectorPlantilla.Lee(archivo) = False Then
            Exit Sub
        End If

        Dim linea As String
        linea = LectorPlantilla.DameValor("NUMERO", 0)
        Dim ColorSerie As Color
        Dim ContLineas As Integer = 0
        Dim ContPuntos As Integer = 0

        If Chart1.Series.Count > Convert.ToInt32(linea) Then
            CambiarMensaje = My.Resources.PlantIncorr
            Exit Sub
        End If

        ' TIPO_LIN and TIPO_PUNTO are counted separately, as GuardaTemp wrote them only for Line
        ' and Point series.
        For i = 0 To Chart1.Series.Count - 1
            linea = LectorPlantilla.DameValor("TIPO_GRAF", i)
            Chart1.Series.Item(i).ChartType = Convert.ToInt32(linea)
            If Chart1.Series.Item(i).ChartType = DataVisualization.Charting.SeriesChartType.Line Then
                linea = LectorPlantilla.DameValor("TIPO_LIN", ContLineas)
                ContLineas += 1
                Chart1.Series.Item(i).BorderDashStyle = linea
            ElseIf Chart1.Series.Item(i).ChartType = DataVisualization.Charting.SeriesChartType.Point Then
                linea = LectorPlantilla.DameValor("TIPO_PUNTO", ContPuntos)
                ContPuntos += 1
                Chart1.Series.Item(i).MarkerStyle = linea
            End If

            linea = LectorPlantilla.DameValor("EJE", i)
            Chart1.Series.Item(i).YAxisType = Convert.ToInt32(linea)

            linea = LectorPlantilla.DameValor("COLOR", i)
            ColorSerie = Color.FromArgb(linea)

            Chart1.Series.Item(i).Color = ColorSerie

        Next

    End Sub

    Private Sub GuardarPlantillaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarPlantillaToolStripMenuItem.Click
        Dim FileGuardarPlantilla As String
        Dim dialogoGuardarPlantilla As SaveFileDialog = New SaveFileDialog()
        With dialogoGuardarPlantilla
            .Title = My.Resources.NomGuardPlantilla
            .Filter = My.Resources.FilterProyect
            If .ShowDialog() = DialogResult.OK Then
                FileGuardarPlantilla = .FileName
            Else
                Exit Sub
            End If
        End With

        ' A template is the same file that GuardaTemp writes, data paths included.
        GuardaTemp(FileGuardarPlantilla)

    End Sub

    Private Sub RestablecerZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestablecerZoomToolStripMenuItem.Click
        ZoomToExtend()
    End Sub
    ''' <summary>
    ''' Only a chart on the first open form opens a copy. The copy's parent window is a different
    ''' form, so double-clicking a copy does nothing.
    ''' </summary>
    Public Sub Chart1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chart1.DoubleClick

        Dim Formulario As Form = Me.ParentForm

        If Formulario Is Application.OpenForms.Item(0) Then

            NumCopias += 1
            Dim VentanaCopia As New Form

            Dim GraficoCopia As New Charter_Grafico

            GraficoCopia.Parent = VentanaCopia
            GraficoCopia.Dock = DockStyle.Fill
            ' The reader is assigned before CopiarSeries, because the copy's LimpiarGrafico and
            ' AjustarDisenyo read it.
            GraficoCopia.AsignarDatos = LectorDatos
            CopiarSeries = GraficoCopia
            VentanaCopia.Text = "Second_eGraf " & NumCopias
            VentanaCopia.Icon = Me.ParentForm.Icon
            VentanaCopia.Height = 565
            VentanaCopia.Width = 700
            VentanaCopia.Show()
        End If

    End Sub

    ''' <summary>
    ''' Setting the title changes the chart only when it has series, while the design panel's box is
    ''' updated either way.
    ''' </summary>
    Public Property TituloEjeX() As String
        Get

            Return Chart1.ChartAreas("ChartArea1").AxisX.Title

        End Get
        Set(value As String)

            If Chart1.Series.Count > 0 Then

                Chart1.ChartAreas("ChartArea1").AxisX.Title = value
                Dim Fuente As New Font("Times New Roman", 8, FontStyle.Bold)
                Chart1.ChartAreas("ChartArea1").AxisX.TitleFont = Fuente

            End If

            Try
                ModuleDisenyo.TB_X.Text = value
            Catch ex As Exception

            End Try
        End Set
    End Property


    Public Property TituloEjeY() As String
        Get
            Return Chart1.ChartAreas("ChartArea1").AxisY.Title
        End Get
        Set(value As String)
            If Chart1.Series.Count > 0 Then

                Chart1.ChartAreas("ChartArea1").AxisY.Title = value
                Dim Fuente As New Font("Times New Roman", 8, FontStyle.Bold)
                Chart1.ChartAreas("ChartArea1").AxisY.TitleFont = Fuente
                Chart1.ChartAreas("ChartArea1").AxisY.TextOrientation = TextOrientation.Rotated270

            End If

            Try
                ModuleDisenyo.TB_Y.Text = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' With series present, an empty value removes the title; otherwise the title is created if
    ''' needed and set, and the design panel's box is updated.
    ''' </summary>
    Public Property TítuloPrincipal() As String
        Get
            If Chart1.Titles.Count() > 0 Then
                Return Chart1.Titles.Item(0).Text
            Else
                Return ""
            End If

        End Get
        Set(value As String)
            If Chart1.Series.Count > 0 Then

                If value = "" Then
                    Try
                        Chart1.Titles.Clear()
                    Catch ex As Exception

                    End Try
                    Exit Property
                End If

                If Chart1.Titles.Count() = 0 Then
                    Chart1.Titles.Add("Grafico")
                End If

                Chart1.Titles.Item(0).Text = value
                Dim Fuente As New Font("Times New Roman", 12, FontStyle.Bold)
                Chart1.Titles.Item(0).Font = Fuente

                Try
                    ModuleDisenyo.TB_Titulo.Text = value
                Catch ex As Exception

                End Try
            End If
        End Set

    End Property

    Private mbLeyendaSeries As Boolean
    ''' <summary>
    ''' Applies only to the series present at the time; series added later keep the chart's default.
    ''' </summary>
    Public Property LeyendaSeries() As Boolean
        Get
            Return mbLeyendaSeries
        End Get
        Set(value As Boolean)
            mbLeyendaSeries = value
            For i = 0 To Chart1.Series.Count() - 1
                Chart1.Series.Item(i).IsVisibleInLegend = value
            Next
        End Set
    End Property

    Private mbFondoTrans As Boolean
    ''' <summary>
    ''' True paints the chart and its area white; False makes both transparent.
    ''' </summary>
    Public Property FondoTransparente() As Boolean
        Get
            Return mbFondoTrans
        End Get
        Set(value As Boolean)
            mbFondoTrans = value
            If value = False Then
                Chart1.BackColor = Color.Transparent
                Chart1.ChartAreas(0).BackColor = Color.Transparent
            Else
                Chart1.BackColor = Color.White
                Chart1.ChartAreas(0).BackColor = Color.White
            End If
        End Set
    End Property

    ''' <summary>
    ''' Completes a left-click selection started in MouseDown. The marker of the last selected name
    ''' is saved at the same index of MarcadorSeleccionada, and the series is shown with a
    ''' black-bordered square and picked in the editing panel. When the X axis is zoomed, the zoom
    ''' buttons are hidden and the selection is dropped instead.
    ''' </summary>
    Private Sub Chart1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseUp

        If Chart1.ChartAreas(0).AxisX.ScaleView.IsZoomed() Then
            Try
                ModuleDisenyo.BT_ZoomIn.Visible = False
                ModuleDisenyo.BT_ZoomOut.Visible = False
            Catch ex As Exception

            End Try

            ' ReDim leaves the slot Nothing, and VB string comparison treats Nothing as equal to
            ' "", so MouseDown still sees an empty selection.
            ReDim SerieSeleccionada(0)
            ReDim MarcadorSeleccionada(0)

        Else
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Exit Sub
            End If

            Try
                ' With an empty selection, the "" lookup throws, and the Try skips the
                ' highlighting.
                If Deseleccionado = False Then
                    MarcadorSeleccionada(SerieSeleccionada.Length - 1) = Chart1.Series(SerieSeleccionada(SerieSeleccionada.Length - 1)).MarkerStyle
                    Chart1.Series(SerieSeleccionada(SerieSeleccionada.Length - 1)).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
                    Chart1.Series(SerieSeleccionada(SerieSeleccionada.Length - 1)).MarkerBorderColor = Color.Black

                    ModuleEdicion.CB_Series.SelectedIndex = Chart1.Series.IndexOf(SerieSeleccionada(SerieSeleccionada.Length - 1))
                    VentanaPrincipal.TB_Menus.SelectedTab = VentanaPrincipal.TB_Menus.TabPages("TP_Edition")
                End If

                Deseleccionado = False

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Records the hit test. The right button opens the legend menu over a legend item, or the
    ''' chart menu when series exist. The left button on a point or legend item adds its series to
    ''' the selection or removes it; a left click elsewhere restores every selected marker and
    ''' clears the selection.
    ''' </summary>
    Private Sub Chart1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseDown

        UltimoHitTest = Chart1.HitTest(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Formulario As Form = Me.ParentForm
            Dim Posicion As New Point

            ' The offsets are fixed pixel amounts. X adds 8, or AnchoPanel + 12 when SplitCollapsed
            ' is False. Y adds 30, or 55 when barraSup is set. Windows other than the first open
            ' form always use 8 and 30.
            If Formulario Is Application.OpenForms.Item(0) Then
                If barraSup = False Then
                    If SplitCollapsed Then
                        Posicion.X = Me.ParentForm.Location.X + e.X + 8
                        Posicion.Y = Me.ParentForm.Location.Y + e.Y + 30
                    Else
                        Posicion.X = Me.ParentForm.Location.X + e.X + AnchoPanel + 12
                        Posicion.Y = Me.ParentForm.Location.Y + e.Y + 30
                    End If

                Else

                    If SplitCollapsed Then
                        Posicion.X = Me.ParentForm.Location.X + e.X + 8
                        Posicion.Y = Me.ParentForm.Location.Y + e.Y + 55
                    Else
                        Posicion.X = Me.ParentForm.Location.X + e.X + AnchoPanel + 12
                        Posicion.Y = Me.ParentForm.Location.Y + e.Y + 55
                    End If
                End If
            Else
                Posicion.X = Me.ParentForm.Location.X + e.X + 8
                Posicion.Y = Me.ParentForm.Location.Y + e.Y + 30
            End If

            If UltimoHitTest.ChartElementType = ChartElementType.LegendItem Then
                Deseleccionado = True
                CMS_Leyenda.Show(Posicion)
            Else
                If Chart1.Series.Count > 0 Then
                    ContextMenuStrip1.Show(Posicion)
                End If
            End If

        Else
            If UltimoHitTest.ChartElementType = ChartElementType.DataPoint Or UltimoHitTest.ChartElementType = ChartElementType.LegendItem Then
                ' The first selected name reuses slot 0; MouseUp then saves its marker and
                ' highlights it.
                If SerieSeleccionada(0) = "" Then
                    SerieSeleccionada(0) = UltimoHitTest.Series.Name
                Else
                    ' Clicking a selected series again restores its border color and marker, then
                    ' shifts later entries down. Example: selection A, B, C and a click on B gives
                    ' A, C.
                    If CompruebaSeleccion(UltimoHitTest.Series.Name) > -1 Then
                        Chart1.Series(UltimoHitTest.Series.Name).MarkerBorderColor = Chart1.Series(UltimoHitTest.Series.Name).Color
                        Chart1.Series(UltimoHitTest.Series.Name).MarkerStyle = MarcadorSeleccionada(CompruebaSeleccion(UltimoHitTest.Series.Name))

                        For i = CompruebaSeleccion(UltimoHitTest.Series.Name) To SerieSeleccionada.Length - 2
                            SerieSeleccionada(i) = SerieSeleccionada(i + 1)
                            MarcadorSeleccionada(i) = MarcadorSeleccionada(i + 1)

                        Next
                        ' Removing the only entry leaves a single empty slot.
                        If SerieSeleccionada.Length = 1 Then
                            ReDim SerieSeleccionada(0)
                            ReDim MarcadorSeleccionada(0)
                        Else
                            ReDim Preserve SerieSeleccionada(SerieSeleccionada.Length - 2)
                            ReDim Preserve MarcadorSeleccionada(MarcadorSeleccionada.Length - 2)
                        End If
                        Deseleccionado = True
                    Else
                        ' A new name is appended. Its marker slot stays empty until MouseUp stores
                        ' the current marker there.
                        ReDim Preserve SerieSeleccionada(SerieSeleccionada.Length)
                        ReDim Preserve MarcadorSeleccionada(MarcadorSeleccionada.Length)

                        SerieSeleccionada(SerieSeleccionada.Length - 1) = UltimoHitTest.Series.Name
                    End If
                End If
            Else
                Try
                    For i = 0 To SerieSeleccionada.Length - 1
                        Chart1.Series(SerieSeleccionada(i)).MarkerBorderColor = Chart1.Series(SerieSeleccionada(i)).Color
                        Chart1.Series(SerieSeleccionada(i)).MarkerStyle = MarcadorSeleccionada(i)
                    Next
                    ReDim SerieSeleccionada(0)
                    ReDim MarcadorSeleccionada(0)
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub
    ''' <summary>
    ''' Original marker of each selected series, stored as the MarkerStyle number.
    ''' </summary>
    Private MarcadorSeleccionada As Integer()
    ''' <summary>
    ''' Position of nombreSerie in the selection, or -1.
    ''' </summary>
    Public Function CompruebaSeleccion(ByVal nombreSerie As String) As Integer
        For i = 0 To SerieSeleccionada.Length - 1
            If SerieSeleccionada(i) = nombreSerie Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Shows a hand cursor over points and legend items, the targets that MouseDown can select.
    ''' </summary>
    Private Sub Chart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseMove
        UltimoHitTest = Chart1.HitTest(e.X, e.Y)
        If UltimoHitTest.ChartElementType = ChartElementType.DataPoint Or UltimoHitTest.ChartElementType = ChartElementType.LegendItem Then
            Me.Cursor = Cursors.Hand
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the selected series after confirmation. With several selected, IndexOf is
    ''' looked up again for each name, so the positions that shift after each BorrarSerie are taken
    ''' into account.
    ''' </summary>
    Private Sub Chart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chart1.KeyDown
        If e.KeyCode = Keys.Delete Then
            If SerieSeleccionada(0) <> "" Then
                Dim Respuesta As Integer
                If SerieSeleccionada.Length = 1 Then
                    Respuesta = MsgBox(My.Resources.BorrarSerie, MsgBoxStyle.YesNo, My.Resources.Atencion)
                    If Respuesta = MsgBoxResult.Yes Then
                        BorrarSerie(Chart1.Series.IndexOf(SerieSeleccionada(0)))
                        ReDim SerieSeleccionada(0)
                        ReDim MarcadorSeleccionada(0)
                    End If
                Else
                    Respuesta = MsgBox(My.Resources.DeseaBorrar & SerieSeleccionada.Length & My.Resources.DeseaBorrar2, MsgBoxStyle.YesNo, My.Resources.Atencion)
                    If Respuesta = MsgBoxResult.Yes Then
                        For i = 0 To SerieSeleccionada.Length - 1
                            BorrarSerie(Chart1.Series.IndexOf(SerieSeleccionada(i)))
                        Next
                        ReDim SerieSeleccionada(0)
                        ReDim MarcadorSeleccionada(0)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the default tooltip text for data points. With negative codes X is read as an OLE
    ''' date and shown as a date. With -14, an X value of fewer than 4 characters, such as 12, is
    ''' shown as a number, while a value such as 36526 is shown as a date. Other codes show the
    ''' point's axis label.
    ''' </summary>
    Private Sub Chart1_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles Chart1.GetToolTipText
        Select Case e.HitTestResult.ChartElementType

            Case DataVisualization.Charting.ChartElementType.DataPoint
                Dim i As Integer = e.HitTestResult.PointIndex
                Dim dp As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points(i)

                Dim CodFecha As Integer = LectorDatos.CodFecha
                Select Case CodFecha
                    Case Is < 0

                        If CodFecha = -14 Then
                            If dp.XValue.ToString().Length < 4 Then
                                e.Text = e.HitTestResult.Series.Name & ": " & dp.XValue & " - " & dp.YValues(0).ToString()
                            Else
                                e.Text = e.HitTestResult.Series.Name & ": " & DateTime.FromOADate(dp.XValue) & " - " & dp.YValues(0).ToString()
                            End If
                        Else
                            e.Text = e.HitTestResult.Series.Name & ": " & DateTime.FromOADate(dp.XValue) & " - " & dp.YValues(0).ToString()
                        End If
                    Case Else
                        e.Text = e.HitTestResult.Series.Name & ": " & dp.AxisLabel & " - " & dp.YValues(0).ToString()
                End Select


        End Select
    End Sub

    ''' <summary>
    ''' Deletes the series under the last hit test. Selected markers are restored first, and any
    ''' hidden-series legend placeholder of the same name is removed afterwards.
    ''' </summary>
    Private Sub BorrarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripMenuItem.Click

        Try
            For i = 0 To SerieSeleccionada.Length - 1
                Chart1.Series(SerieSeleccionada(i)).MarkerBorderColor = Chart1.Series(SerieSeleccionada(i)).Color
                Chart1.Series(SerieSeleccionada(i)).MarkerStyle = MarcadorSeleccionada(i)
            Next
        Catch ex As Exception

        End Try

        ' UltimoHitTest comes from the last hit test in MouseDown or MouseMove.
        BorrarSerie(Chart1.Series.IndexOf(UltimoHitTest.Series.Name))
        Dim IndiceLeyenda As Integer = IndiceLeyendaOculta(UltimoHitTest.Series.Name)

        If IndiceLeyenda > -1 Then
            Chart1.Legends(0).CustomItems.RemoveAt(IndiceLeyenda)

        End If

        ReDim SerieSeleccionada(0)
        ReDim MarcadorSeleccionada(0)

    End Sub

    ''' <summary>
    ''' Hiding disables the series and adds a custom legend item with its name and a transparent
    ''' box, so the legend still lists it. Showing removes that item by name and enables the series
    ''' again.
    ''' </summary>
    Private Sub OcultarMostrarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OcultarMostrarToolStripMenuItem.Click
        If Chart1.Series(UltimoHitTest.Series.Name).Enabled = True Then
            Chart1.Series(UltimoHitTest.Series.Name).Enabled = False
            Dim LeyendaOculta As New LegendItem
            LeyendaOculta.Name = UltimoHitTest.Series.Name
            LeyendaOculta.ImageStyle = LegendImageStyle.Rectangle
            LeyendaOculta.ShadowOffset = 1
            LeyendaOculta.Color = System.Drawing.Color.Transparent
            LeyendaOculta.MarkerStyle = MarkerStyle.None
            Chart1.Legends(0).CustomItems.Add(LeyendaOculta)
            IndiceOculto = Chart1.Legends(0).CustomItems.Count - 1
            Chart1.Legends(0).CustomItems.Item(IndiceOculto).SeriesName = UltimoHitTest.Series.Name
        Else
            Dim IndiceLeyenda As Integer = IndiceLeyendaOculta(UltimoHitTest.Series.Name)
            Chart1.Legends(0).CustomItems.RemoveAt(IndiceLeyenda)
            Chart1.Series(UltimoHitTest.Series.Name).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Brings forward the tab page holding the editing panel and selects the series there; the
    ''' message is shown when the panel is not placed on a tab page of a TabControl.
    ''' </summary>
    Private Sub EditarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditarToolStripMenuItem.Click
        Try
            Dim PaginaEdicion As TabPage = ModuleEdicion.Parent
            Dim Pestanyas As TabControl = PaginaEdicion.Parent
            Pestanyas.SelectedTab = PaginaEdicion
            ModuleEdicion.CB_Series.SelectedIndex = Chart1.Series.IndexOf(UltimoHitTest.Series.Name)

        Catch ex As Exception
            MsgBox(My.Resources.MostrarEdicionDesdeVer)
        End Try
    End Sub
    ''' <summary>
    ''' Copies only the series under the last hit test. It takes the exported table at that series'
    ''' index, written as a "Fechas" and name header followed by one X, Y line per point.
    ''' </summary>
    Private Sub CopiarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiarToolStripMenuItem.Click

        Dim datos As DataSet
        datos = Chart1.DataManipulator.ExportSeriesValues()
        Dim Texto As String = ""


        Texto = Texto & "Fechas" & vbTab & UltimoHitTest.Series.Name
        Texto = Texto & vbCrLf

        For i = 0 To datos.Tables(Chart1.Series.IndexOf(UltimoHitTest.Series.Name)).Rows.Count - 1
            Texto = Texto & datos.Tables(Chart1.Series.IndexOf(UltimoHitTest.Series.Name)).Rows(i).Item(0).ToString() & vbTab & datos.Tables(Chart1.Series.IndexOf(UltimoHitTest.Series.Name)).Rows(i).Item(1).ToString()
            Texto = Texto & vbCrLf
        Next

        Clipboard.Clear()
        Clipboard.SetText(Texto)

    End Sub

    ''' <summary>
    ''' Position of the custom legend item named nombreSerie, or -1 when the series has no hidden
    ''' placeholder.
    ''' </summary>
    Public Function IndiceLeyendaOculta(ByVal nombreSerie As String) As Integer
        For i = 0 To Chart1.Legends(0).CustomItems.Count - 1
            If Chart1.Legends(0).CustomItems.Item(i).Name = nombreSerie Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Works as a copy, not a comparison: copia is cleared and rebuilt series by series from
    ''' origen's names and result numbers. Line and point series then get origen's type, axis, color
    ''' and style, and the result is True unless an error occurs. EditarSerie renames the series at
    ''' numSer, so a name that got a "(n)" suffix on adding takes the original name back.
    ''' </summary>
    Public Shared Operator =(ByVal copia As Charter_Grafico, ByVal origen As Charter_Grafico) As Boolean
        Try
            copia.LimpiarGrafico()
            copia.AjustarDisenyo(TipoSeries.SerieDiaria)
            For numSer = 0 To origen.Chart1.Series.Count - 1
                copia.AnyadirSerie(origen.Chart1.Series.Item(numSer).Name, origen.Serie_Resultado(numSer))
                If origen.Chart1.Series.Item(numSer).ChartType = DataVisualization.Charting.SeriesChartType.Line Then
                    copia.EditarSerie(origen.Chart1.Series.Item(numSer).Name, origen.Chart1.Series.Item(numSer).ChartType, origen.Chart1.Series.Item(numSer).YAxisType, origen.Chart1.Series.Item(numSer).Color, origen.Chart1.Series.Item(numSer).BorderDashStyle, numSer)
                ElseIf origen.Chart1.Series.Item(numSer).ChartType = DataVisualization.Charting.SeriesChartType.Point Then
                    copia.EditarSerie(origen.Chart1.Series.Item(numSer).Name, origen.Chart1.Series.Item(numSer).ChartType, origen.Chart1.Series.Item(numSer).YAxisType, origen.Chart1.Series.Item(numSer).Color, origen.Chart1.Series.Item(numSer).MarkerStyle, numSer)
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Operator

    ''' <summary>
    ''' VB requires = and &lt;&gt; to be declared together; this one returns False for any pair.
    ''' </summary>
    Public Shared Operator <>(ByVal origen As Charter_Grafico, ByVal copia As Charter_Grafico) As Boolean
        Return False
    End Operator

    Private Sub LimpiarGráficoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimpiarGráficoToolStripMenuItem.Click
        LimpiarGrafico()
    End Sub

    ''' <summary>
    ''' Applies the current grouping again, then opens a table window bound to this chart and its
    ''' reader. The table gets code 0 when grouped, or the reader's CodFecha otherwise.
    ''' </summary>
    Private Sub BT_Table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Table.Click
        If Chart1.Series.Count = 0 Then
            CambiarMensaje = My.Resources.NoSeriesRepres
            Exit Sub
        End If

        CrearNuevoGraf(PeriodAcum, TipoAcum, MesHidrol)
        Dim formTab As New Form
        Dim TablaDatos As New TablaResumen

        TablaDatos.AsignarGrafico = Me
        TablaDatos.AsignarLectorDatos = LectorDatos
        If PeriodAcum = 0 And TipoAcum = 0 Then
            TablaDatos.CodigoFecha = LectorDatos.CodFecha
        Else
            TablaDatos.CodigoFecha = 0
        End If

        TablaDatos.Parent = formTab
        TablaDatos.Dock = DockStyle.Fill
        formTab.Icon = Me.ParentForm.Icon

        formTab.Width = 935
        formTab.Height = 535
        formTab.Text = "Tabla de valores"
        formTab.Show()

    End Sub

    ''' <summary>
    ''' Saves the chart as an EMF file in the temp folder and puts that file's path on the clipboard
    ''' as a file list, so pasting gives the file. Each copy overwrites the same file name.
    ''' </summary>
    Private Sub CopiarImagenEnPortapapelesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiarImagenEnPortapapelesToolStripMenuItem.Click
        Dim strImageFileName As String = "TempName.emf"
        Dim strPathFileName As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, strImageFileName)

        Chart1.SaveImage(strPathFileName, Imaging.ImageFormat.Emf)

        Dim imagenPortapapeles As New Specialized.StringCollection()
        imagenPortapapeles.Add(strPathFileName)

        Clipboard.SetFileDropList(imagenPortapapeles)
    End Sub
End Class
