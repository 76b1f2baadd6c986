''' <summary>
''' Reads a tagged results file of data series into label tables, code tables and a value matrix,
''' then writes that data to Access databases and an Excel workbook. Setting RutaArchivResult stores
''' the path and a code and runs LecturaDeArchivo, which calls LecturaDetallada for simulated data
''' (code 0) or observed data (code 1). LecturaDetallada checks the header tags, works out how many
''' leading date columns each values line has, fills the label, code and guarantee tables, and ends
''' with LecturaValores, which builds the numeric matrix and the x-axis labels. Simulated and
''' observed data each keep their own fields, but a simulated read clears both sets, and an observed
''' read checks itself against the simulated CodFecha and numColumFech, so the simulated file has to
''' be read first. The constructor forces '.' decimals and ';' lists for the whole application and
''' keeps the original separators, which the CSV exports then use as their delimiter.
''' </summary>
Public Class ControlDatosLib
#Region "Declaraciones"
    ''' <summary>
    ''' Set by ConfigTabla for negative date codes, and set to SerieString for positive codes during
    ''' a simulated read.
    ''' </summary>
    Public TipoSerie As TipoSeries
    ''' <summary>
    ''' 0 selects a simulated read and 1 an observed read; LecturaDeArchivo does nothing for any
    ''' other value.
    ''' </summary>
    Public CodObser As Integer
    ''' <summary>
    ''' Records which kind of read is in progress. ConfigTabla reads it to answer -11, -12 and -15
    ''' with 0 date columns for simulated data or 2 for observed data.
    ''' </summary>
    Public observados As Boolean = False
    ''' <summary>
    ''' Date-format code of the simulated file. A positive value is the total column count of a
    ''' values line, zero means no date columns, and a negative value is a format resolved by
    ''' ConfigTabla.
    ''' </summary>
    Public CodFecha As Integer = 0
    ''' <summary>
    ''' Date-format code of the observed file, with the same meaning as CodFecha. It is checked
    ''' against CodFecha before the observed values are accepted.
    ''' </summary>
    Public CodFecha_Obs As Integer = 0
    ''' <summary>
    ''' Indexed (series, time step), in the column order of the values file, with the date columns
    ''' already removed. Row i lines up with row i of DT_Datos_Series and DT_Datos_Codigos.
    ''' </summary>
    Public MatrixValores(,) As Double
    ''' <summary>
    ''' Same layout as MatrixValores, but for the observed series. The indexer reaches it with
    ''' indices past the last simulated row.
    ''' </summary>
    Public MatrixValores_Obs(,) As Double
    ''' <summary>
    ''' When True, a read does not open the FormatoFecha dialog and reuses the codes stored by the
    ''' previous read.
    ''' </summary>
    Public refrescar As Boolean = False
    ''' <summary>
    ''' Folder used by the exports for exportar.csv, schema.ini, RESULTADOS.mdb, calidad_GD.csv and
    ''' the gdgescal files.
    ''' </summary>
    Public rutaEscenario As String = ""
    ''' <summary>
    ''' Path of the project database that ExportarResultsToBD writes to when the selector keeps
    ''' BDfromProyecto set.
    ''' </summary>
    Public rutaBDAQT As String = ""
    ''' <summary>
    ''' Written into every exported row and passed to EditorBDA when the export database is opened.
    ''' </summary>
    Public CodEscenario As Integer = -1

#End Region
#Region "Propiedades"
    ''' <summary>
    ''' Default property, so Me(i) returns series i as strings. An index below the simulated row
    ''' count reads MatrixValores, and a higher index reads MatrixValores_Obs at index minus that
    ''' count. For example, with 3 simulated series, index 4 returns observed series 1. The
    ''' Double-to-String conversion uses the current culture, which the constructor has set to '.'
    ''' decimals.
    ''' </summary>
    Default ReadOnly Property DameSerie(ByVal ind As Integer) As String()
        Get
            Dim Valores() As String
            If MatrixValores.GetLength(0) >= ind + 1 Then
                ReDim Valores(MatrixValores.GetLength(1) - 1)
                For j As Integer = 0 To Valores.Length - 1
                    Valores(j) = MatrixValores(ind, j)
                Next
            Else
                ReDim Valores(MatrixValores_Obs.GetLength(1) - 1)
                For j As Integer = 0 To Valores.Length - 1
                    Valores(j) = MatrixValores_Obs(ind - MatrixValores.GetLength(0), j)
                Next
            End If
            Return Valores
        End Get
    End Property


    ''' <summary>
    ''' Returns the x labels for series ind, with the same simulated/observed split as the indexer.
    ''' The result may be a Double, DateTime or String array, depending on the date code
    ''' LecturaValores handled.
    ''' </summary>
    ReadOnly Property DameLeyendaX(ByVal ind As Integer)
        Get
            If MatrixValores.GetLength(0) >= ind + 1 Then
                Return Abcisas
            Else
                Return Abcisas_Obs
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the separate date parts behind the x labels, one row per date part and one column
    ''' per time step. ExportarResultsToBD reads row 1 as the year and row 0 as the month.
    ''' </summary>
    ReadOnly Property DameLeySeparX(ByVal ind As Integer) As String(,)
        Get
            If MatrixValores.GetLength(0) >= ind + 1 Then
                Return Abcisas_Separadas
            Else
                Return Abcisas_Separadas_Obs
            End If
        End Get
    End Property
    ''' <summary>
    ''' Replaced by a fresh reader at the start of each LecturaDetallada. LecturaValores reads the
    ''' SERIES tag from it, so it has to run after the header has been parsed.
    ''' </summary>
    Friend LectorComand As New LectorXML

    ''' <summary>
    ''' Assigning this property starts a full, blocking read of the file, with Cod choosing
    ''' simulated (0) or observed (1). Check LecturaCorrecta afterwards.
    ''' </summary>
    WriteOnly Property RutaArchivResult(Optional ByVal Cod As Integer = 0) As String
        Set(ByVal value As String)
            RutaArchiv = value
            CodObser = Cod
            Call LecturaDeArchivo()
        End Set
    End Property

    ''' <summary>
    ''' Path of the file last assigned. A relative SERIESTABLA file name is resolved against this
    ''' path's folder.
    ''' </summary>
    Dim RutaArchiv As String = ""

    ''' <summary>
    ''' Names of the date columns: taken from the TITULOS line, or fixed to month and year for the
    ''' monthly range codes.
    ''' </summary>
    ReadOnly Property DameTitulosAcumula() As String()
        Get
            Return NomAcum
        End Get
    End Property

    ReadOnly Property DameTituloVentana() As String
        Get
            Return TituloVentana
        End Get
    End Property

    ReadOnly Property DameTituloEjeX() As String
        Get
            Return TituloEjeX
        End Get
    End Property

    ReadOnly Property DameEtiquetasDespleg() As String()
        Get
            Return etiqDesplegables
        End Get
    End Property

    ''' <summary>
    ''' One row per series and one column per CONFIGTITULOS label, holding the text of each series'
    ''' labels.
    ''' </summary>
    ReadOnly Property DameContenidoDespleg() As DataTable
        Get
            Return DT_Datos_Series
        End Get
    End Property

    ''' <summary>
    ''' One Int32 column per label, named Cod_1, Cod_2 and so on. The values come from CODELEMENTOS,
    ''' or from numbering the distinct labels when that tag is absent.
    ''' </summary>
    ReadOnly Property DameContenidoCodigos() As DataTable
        Get
            Return DT_Datos_Codigos
        End Get
    End Property
    ReadOnly Property DameContenidoCodigosObs() As DataTable
        Get
            Return DT_Datos_CodigosObserv
        End Get
    End Property

    ''' <summary>
    ''' Built from the GARANTIAS tag. ExportarResultsToBD looks up a column by element code and
    ''' reads its rows 0 to 8.
    ''' </summary>
    ReadOnly Property DameGarantias() As DataTable
        Get
            Return DT_Garantias
        End Get
    End Property
    ReadOnly Property DameGarantiasObs() As DataTable
        Get
            Return DT_GarantiasObserv
        End Get
    End Property

    ReadOnly Property DameEtiquetasDespleg_Obs() As String()
        Get
            Return etiqDesplegables_Obs
        End Get
    End Property

    ReadOnly Property DameContenidoDespleg_obs() As DataTable
        Get
            Return DT_Datos_Series_Obs
        End Get
    End Property

    ''' <summary>
    ''' VALORESX entries split on tabs. The field is only replaced when the tag has content, so an
    ''' earlier read's array can remain.
    ''' </summary>
    ReadOnly Property DameVectorValoresX() As String()
        Get
            Return vectorvaloresX
        End Get
    End Property

    ''' <summary>
    ''' Month/year strings covering MESINI/ANIINI to MESFIN/ANIFIN. They are only rebuilt for code
    ''' -14.
    ''' </summary>
    ReadOnly Property DameVectorMeses() As String()
        Get
            Return vectMeses
        End Get
    End Property

    ''' <summary>
    ''' Becomes True once the wrapped text parses, and is reset to False by any later failed check.
    ''' It is False before the first read.
    ''' </summary>
    ReadOnly Property LecturaCorrecta() As Boolean
        Get
            Return LectCorrecta
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The culture change applies to the whole application, not just this instance. The original
    ''' values are saved first, so Close and the CSV writers can use them.
    ''' </summary>
    Sub New()
        originalculture = My.Application.Culture.Name 'guardamos el idioma actual (p.e. es-ES o en-US)
        originalDecimalSeparator = My.Application.Culture.NumberFormat.NumberDecimalSeparator 'guardamos el separador decimal actual
        originalListSeparator = My.Application.Culture.TextInfo.ListSeparator 'guardamos el separador de listas actual
        My.Application.ChangeCulture("en-GB")
        My.Application.Culture.NumberFormat.NumberDecimalSeparator = "." 'cambiamos el separador decimal al '.'
        My.Application.Culture.NumberFormat.NumberGroupSeparator = ","
        My.Application.Culture.TextInfo.ListSeparator = ";" 'cambiamos el separador de listas al ';'
    End Sub

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Switches back only to the culture name saved by the constructor.
    ''' </summary>
    Public Sub Close()
        My.Application.ChangeCulture(originalculture)
    End Sub

    ''' <summary>
    ''' Only the exact value "es" selects Spanish; any other value selects en-GB. The separators are
    ''' then set again on the culture just selected.
    ''' </summary>
    Public Sub CambiarIdioma(ByVal culture As String)
        If culture = "es" Then
            My.Application.ChangeCulture(culture)
        Else
            My.Application.ChangeCulture("en-GB")
        End If
        My.Application.Culture.NumberFormat.NumberDecimalSeparator = "." 'cambiamos el separador decimal al '.'
        My.Application.Culture.NumberFormat.NumberGroupSeparator = ","
        My.Application.Culture.TextInfo.ListSeparator = ";" 'cambiamos el separador de listas al ';'
    End Sub

    ''' <summary>
    ''' Sends CodObser 0 to a simulated read and 1 to an observed read.
    ''' </summary>
    Public Sub LecturaDeArchivo()
        Select Case CodObser
            Case 0
                Call LecturaDetallada(False)
            Case 1
                Call LecturaDetallada(True)
        End Select
    End Sub

    ''' <summary>
    ''' Parses every header tag in a fixed order and stops at the first failure, showing a message
    ''' and leaving LectCorrecta False. The order matters: NUMEROSERIES sets numResult and
    ''' CONFIGTABLA sets numColumFech, and both are needed later for TITULOS, CODELEMENTOS and the
    ''' values.
    ''' </summary>
    Public Sub LecturaDetallada(ByVal observed As Boolean)
        ' Set before any ConfigTabla call, so that -11, -12 and -15 give the date-column count for
        ' the kind of data being read.
        observados = observed
        LectorComand = New LectorXML
        ' A simulated read clears the observed tables too, so any observed read has to follow it.
        ' An observed read resets only the observed label table and labels.
        If Not observed Then
            DT_Datos_Series = New DataTable
            DT_Datos_Codigos = New DataTable
            DT_Garantias = New DataTable
            etiqDesplegables = Nothing
            SerieTabla = False
            TituloVentana = ""
            TituloEjeX = ""
            DT_Datos_Series_Obs = New DataTable
            DT_Datos_CodigosObserv = New DataTable
            DT_GarantiasObserv = New DataTable
            etiqDesplegables_Obs = Nothing
            SerieTabla_Obs = False
        Else
            DT_Datos_Series_Obs = New DataTable
            etiqDesplegables_Obs = Nothing
            SerieTabla_Obs = False
        End If
        ' Encoding.Default is the system ANSI code page, so the results file is expected in that
        ' encoding.
        Dim archivo As String = My.Computer.FileSystem.ReadAllText(RutaArchiv, System.Text.Encoding.Default)
        ' Wraps the content in one root element, so that the tags in the file can be parsed as one
        ' XML document.
        archivo = "<eGraf>" & vbNewLine & archivo & vbNewLine & "</eGraf>"
        If LectorComand.Lee(archivo) Then
            Dim MatrizResultado As String(,)
            Dim valorEtiqueta As String = ""
            ' Flags marking that NUMEROSERIES, CONFIGTABLA and TITULOS were read successfully.
            Dim logs(2) As Boolean
            ' Stays 1 when CONFIGTITULOS is absent, which matches the single "Series" label
            ' created in that case.
            Dim numColumnasRes As Integer = 1
            LectCorrecta = True
            If Not observed Then
                ' The reader returns the text "False" for a missing tag, which is why every tag is
                ' compared to that string. The window title is the first quoted text on any
                ' CONTENIDO line. If no line has one, a single-line content is used whole. For
                ' example, a line containing "Caudales" gives Caudales.
                TituloVentana = LectorComand.DameValor("CONTENIDO", 0)
                If TituloVentana = "" Or TituloVentana = "False" Then
                    TituloVentana = "eGraf"
                Else
                    ' String.Split with a String argument splits on that string's first character,
                    ' the carriage return, so each piece keeps its line feed. The quote split
                    ' later ignores it.
                    Dim tituloauxiliar As String() = TituloVentana.Split(vbNewLine)
                    Dim TituloEncontrado As Boolean = False
                    For i = 0 To tituloauxiliar.Length - 1
                        Dim frasepartida() As String = Split(tituloauxiliar(i), """")
                        If frasepartida.Length > 1 Then
                            TituloVentana = frasepartida(1)
                            TituloEncontrado = True
                            Exit For
                        End If
                    Next

                    If Not TituloEncontrado Then
                        If tituloauxiliar.Length = 1 Then
                            TituloVentana = tituloauxiliar(0)

                        End If
                    End If
                End If
                TituloVentana = TituloVentana.Replace(vbNewLine, "")
                TituloVentana = TituloVentana.Trim(" ")
            End If

            ' NUMEROSERIES is required and must convert to a nonzero integer. Zero produces an
            ' informational message rather than an error, but the read still fails.
            valorEtiqueta = LectorComand.DameValor("NUMEROSERIES", 0)
            If valorEtiqueta <> "False" Then
                If valorEtiqueta <> "" Then
                    Try
                        numResult = Convert.ToInt32(valorEtiqueta)
                        If numResult = 0 Then
                            MsgBox(My.Resources.NoSerieRepresentar, MsgBoxStyle.Information, My.Resources.msgAtencion)
                            LectCorrecta = False
                            Exit Sub

                        Else
                            logs(0) = True
                        End If
                    Catch ex As Exception
                        MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "NUMEROSERIES"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                Else
                    MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "NUMEROSERIES"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            Else
                MsgBox(String.Format(My.Resources.etiqObligatoria, "NUMEROSERIES"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                LectCorrecta = False
                Exit Sub
            End If

            'LECTURA DE LA ETIQUETA CONFIGTITULOS
            valorEtiqueta = LectorComand.DameValor("CONFIGTITULOS", 0)
            If valorEtiqueta <> "False" Then
                valorEtiqueta = valorEtiqueta.Replace(Chr(34), "")
                Dim lineas As String() = Split(valorEtiqueta, vbNewLine)
                Try
                    numColumnasRes = Convert.ToInt32(lineas(1))
                Catch ex As Exception
                    MsgBox(My.Resources.errorLectDesplegables, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End Try
                If lineas.Length - 3 < numColumnasRes Then
                    MsgBox(My.Resources.menosNombresDesplegable, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End If
                If Not observed Then
                    ' Each label becomes a column name of the series table, so the labels have to
                    ' be distinct.
                    ReDim etiqDesplegables(numColumnasRes - 1)
                    Try
                        For i = 0 To numColumnasRes - 1
                            etiqDesplegables(i) = lineas(i + 2)
                        Next
                    Catch ex As Exception
                        MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "CONFIGTITULOS") & " Cod 1001.", MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try

                Else
                    ReDim etiqDesplegables_Obs(numColumnasRes - 1)
                    Try
                        For i = 0 To numColumnasRes - 1
                            etiqDesplegables_Obs(i) = lineas(i + 2)
                        Next
                    Catch ex As Exception
                        MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "CONFIGTITULOS") & " Cod 1002.", MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                End If

            Else
                ' Without CONFIGTITULOS there is one label column named "Series".
                If Not observed Then
                    ReDim etiqDesplegables(0)
                    etiqDesplegables(0) = "Series"
                Else
                    ReDim etiqDesplegables_Obs(0)
                    etiqDesplegables_Obs(0) = "Series"
                End If
            End If

            ' Creates the label columns in the table for the kind of data being read. TITULOS
            ' fills them later, with one row per series.
            For i = 0 To numColumnasRes - 1
                If Not observed Then
                    Dim col As New DataColumn(etiqDesplegables(i).ToString)
                    DT_Datos_Series.Columns.Add(col)
                Else
                    Dim col As New DataColumn(etiqDesplegables_Obs(i).ToString)
                    DT_Datos_Series_Obs.Columns.Add(col)
                End If

            Next

            ' If CONFIGTABLA is absent, the whole block is skipped and CodFecha keeps its earlier
            ' value. If it is present but empty, the read fails.
            Dim codigoFecha As String = LectorComand.DameValor("CONFIGTABLA", 0)
            If codigoFecha <> "False" Then
                If codigoFecha <> "" Then
                    Dim formFecha As New FormatoFecha
                    ' The dialog receives this instance before it is shown in either branch.
                    formFecha.AsignarDatos = Me
                    Try
                        If Not observed Then
                            ' A positive CONFIGTABLA code is the total column count of a values
                            ' line; the date columns are that total minus the series count. Unless
                            ' refrescar is set, the FormatoFecha dialog is shown with this
                            ' instance. On refresh, the code kept from the previous read is used
                            ' instead, or the file's own code when none was kept (a first read
                            ' without the dialog, as EvalHid's export does).
                            CodFecha = Convert.ToDouble(codigoFecha)
                            logs(1) = True
                            If CodFecha > 0 Then
                                If Not refrescar Then
                                    formFecha.ShowDialog()
                                ElseIf Cod_fec_Refresh <> 0 Then
                                    CodFecha = Cod_fec_Refresh
                                End If
                            End If
                        Else
                            CodFecha_Obs = Convert.ToDouble(codigoFecha)
                            logs(1) = True
                            ' Observed data read against a negative simulated code needs a code of
                            ' zero or below whose date-column count, per ConfigTabla, matches the
                            ' simulated one. ConfigTabla answers -11, -12 and -15 differently
                            ' according to observados, which stays set here, so the observed file's
                            ' date columns are counted.
                            If CodFecha < 0 Then
                                ' A positive observed code in this branch is either replaced
                                ' through the dialog or by the code stored at the last read, and
                                ' must be zero or below after that.
                                If CodFecha_Obs > 0 Then
                                    If Not refrescar Then
                                        formFecha.ShowDialog()
                                    Else
                                        CodFecha_Obs = Cod_fecObs_Refresh
                                    End If
                                End If
                                ' Example: a simulated -11 with an observed -2. With observados
                                ' set, both calls return 2, so the formats match and numColumFech
                                ' becomes 2 for the observed file.
                                If CodFecha_Obs < 1 Then
                                    If ConfigTabla(CodFecha_Obs) <> ConfigTabla(CodFecha) Then
                                        MsgBox(My.Resources.formatoFechaObs, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                                        observados = False
                                        ' Calls ConfigTabla again with observados cleared so that
                                        ' TipoSerie and TituloEjeX are set back to the simulated
                                        ' code's values before giving up.
                                        ConfigTabla(CodFecha)
                                        LectCorrecta = False
                                        Exit Sub
                                    Else
                                        numColumFech = ConfigTabla(CodFecha_Obs)
                                        observados = True
                                    End If
                                Else
                                    MsgBox(My.Resources.formatoFechaObs, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                                    LectCorrecta = False
                                    Exit Sub
                                End If
                            Else
                                ' With a simulated code of zero or above, the observed code must
                                ' give the same number of date columns. Here numResult is already
                                ' the observed NUMEROSERIES. For example, 2 date columns and 3
                                ' observed series need an observed code of 5.
                                If numColumFech <> CodFecha_Obs - numResult Then
                                    MsgBox(My.Resources.formatoFechaObs, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                                    LectCorrecta = False
                                    Exit Sub
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "CONFIGTABLA"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                Else
                    MsgBox(String.Format(My.Resources.etiqObligatoria, "CONFIGTABLA"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            End If
            ' Stored after every read that gets this far, so a later read with refrescar set can
            ' reuse them instead of opening the dialog.
            Cod_fec_Refresh = CodFecha
            Cod_fecObs_Refresh = CodFecha_Obs
            ' Only a simulated read sets numColumFech here; an observed read keeps the value it
            ' got from the check above.
            If Not observed Then

                ' A positive code is the total column count, so 7 columns with 5 series leave 2
                ' date columns. A code of 3 with 5 series gives -1, which is rejected below.
                If CodFecha > 0 Then
                    numColumFech = CodFecha - numResult
                    TipoSerie = TipoSeries.SerieString
                Else
                    numColumFech = ConfigTabla(CodFecha)
                End If
                If numColumFech < 0 Then
                    MsgBox(My.Resources.codigoErroneo, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End If

            End If

            'LECTURA DE TITULOS

            valorEtiqueta = LectorComand.DameValor("TITULOS", 0)
            Try
                If valorEtiqueta <> "False" Then
                    Dim titulos As String() = Split(valorEtiqueta, vbNewLine)
                    ReDim MatrizResultado(numColumnasRes - 1, numResult - 1)

                    valorEtiqueta = titulos(1)
                    valorEtiqueta = valorEtiqueta.Trim(" ")
                    valorEtiqueta = valorEtiqueta.Trim(vbTab)

                    Dim vectorAuxiliar As String() = Split(valorEtiqueta, Chr(34))
                    'Comprueba que el numero de columnas sea correcto
                    If numResult = (vectorAuxiliar.Length / 2 - 0.5) - numColumFech Then
                    Else
                        MsgBox(My.Resources.NoCoincidenciaTitulos, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End If
                    For i = 1 To numColumnasRes
                        valorEtiqueta = titulos(i)
                        valorEtiqueta = valorEtiqueta.Trim(" ")
                        valorEtiqueta = valorEtiqueta.Trim(vbTab)
                        vectorAuxiliar = Split(valorEtiqueta, Chr(34))

                        ' Skips the first numColumFech items, which are the date column titles,
                        ' and stores item j under series j - numColumFech.
                        For j = numColumFech To vectorAuxiliar.Length / 2 - 1.5
                            MatrizResultado(i - 1, j - numColumFech) = vectorAuxiliar((2 * j) + 1)
                        Next
                    Next
                    If Not observed Then

                        ' For -11, -12, -14 and -15 the date names are fixed, and -13 leaves
                        ' NomAcum unchanged. Any other code takes the date titles from the last
                        ' TITULOS line parsed, which is the one still held in vectorAuxiliar.
                        Select Case CodFecha
                            Case -15, -12, -11
                                ReDim NomAcum(1)
                                NomAcum(0) = "Mes"
                                NomAcum(1) = "Año"
                            Case -13
                            Case -14
                                ReDim NomAcum(1)
                                NomAcum(0) = "Mes"
                                NomAcum(1) = "Año"
                            Case Else
                                ReDim NomAcum(numColumFech - 1)
                                For i = 0 To numColumFech - 1
                                    NomAcum(i) = vectorAuxiliar(2 * i + 1)
                                Next
                        End Select


                        ' Turns the label-by-series matrix around into one DataTable row per
                        ' series, which is the row order the indexer and code tables use.
                        For i As Integer = 0 To numResult - 1
                            DT_Datos_Series.Rows.Add()
                            For j As Integer = 0 To numColumnasRes - 1
                                DT_Datos_Series.Rows(i)(j) = MatrizResultado(j, i)
                            Next
                        Next
                    Else
                        For i As Integer = 0 To numResult - 1
                            DT_Datos_Series_Obs.Rows.Add()
                            For j As Integer = 0 To numColumnasRes - 1
                                DT_Datos_Series_Obs.Rows(i)(j) = MatrizResultado(j, i)
                            Next
                        Next
                    End If
                    logs(2) = True
                Else
                    MsgBox(String.Format(My.Resources.etiqObligatoria, "TITULOS"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            Catch ex As Exception
                ' Any index failure lands here, for example when TITULOS has fewer lines than
                ' there are labels.
                MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "TITULOS"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                LectCorrecta = False
                Exit Sub
            End Try


            'Lectura de la etiqueta VALORESX
            valorEtiqueta = LectorComand.DameValor("VALORESX", 0)
            If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                ' Line breaks and spaces are removed, and ".000" is cut, so "3.000" becomes "3"
                ' while "2.500" stays. The &lt; and &gt; entities are turned back into < and >.
                ' Only the -14 format requires VALORESX.
                valorEtiqueta = valorEtiqueta.TrimEnd(vbLf)
                valorEtiqueta = valorEtiqueta.Trim(vbNewLine)
                valorEtiqueta = valorEtiqueta.Trim(vbLf)
                valorEtiqueta = valorEtiqueta.Replace(" ", "")
                valorEtiqueta = valorEtiqueta.Replace(".000", "")
                valorEtiqueta = valorEtiqueta.Replace("&lt;", "<")
                valorEtiqueta = valorEtiqueta.Replace("&gt;", ">")
                ' Gives one entry per tab-separated value.
                vectorvaloresX = Split(valorEtiqueta, vbTab)
            Else
                If CodFecha = -14 Then
                    MsgBox(String.Format(My.Resources.etiqObligatoria, "VALORESX"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            End If
            'Lectua de la etiqueta SERIESTABLA
            valorEtiqueta = LectorComand.DameValor("SERIESTABLA", 0)
            Dim subcadena As String()
            ' Without SERIESTABLA, LecturaValores reads the values from the SERIES tag of this
            ' same file. SerieTabla and rutaArchivoValores are set for both kinds of read.
            If valorEtiqueta = "False" Then
                rutaArchivoValores = RutaArchiv
                SerieTabla = False
            Else
                ' The file name is the first quoted text; if there is no quote, it is the whole
                ' content with CR and LF trimmed.
                subcadena = valorEtiqueta.Split("""")
                Dim campo As Integer = 0
                If subcadena.Length > 1 Then
                    campo = 1
                Else
                    campo = 0
                    subcadena(0) = subcadena(0).Trim(vbCr)
                    subcadena(0) = subcadena(0).Trim(vbLf)
                End If
                If IO.File.Exists(subcadena(campo)) Then
                    rutaArchivoValores = subcadena(campo)
                Else
                    ' Otherwise the name is resolved against the folder of RutaArchiv, using
                    ' whichever separator comes last. For example, dir\res.txt with v.txt gives
                    ' dir\v.txt.
                    rutaArchivoValores = Left(RutaArchiv, Math.Max(InStrRev(RutaArchiv, "\"), InStrRev(RutaArchiv, "/"))) & subcadena(campo)
                    If Not IO.File.Exists(rutaArchivoValores) Then
                        MsgBox(My.Resources.NoArchivoSeries, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End If
                End If

                SerieTabla = True
            End If
            'Lectura de la etiqueta CODELEMENTOS
            valorEtiqueta = LectorComand.DameValor("CODELEMENTOS", 0)
            Dim codigos As String()
            ' Spaces are removed and the text is split on CR. Piece 0 is the text before the first
            ' line break, and pieces 1 to numColumnasRes hold tab-separated codes, one line per
            ' label.
            If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                valorEtiqueta = valorEtiqueta.Replace(" ", "")
                codigos = valorEtiqueta.Split(vbCr)
            Else
                ' Only -14 requires CODELEMENTOS. For other codes, a missing tag leaves codigos as
                ' Nothing, and the codes are then generated from the labels.
                Select Case CodFecha
                    Case -14
                        MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "CODELEMENTOS"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    Case Else
                        GoTo creaTablasCodigos
                End Select
            End If
            ' The expected count is numColumnasRes + 2, which allows for the leading and trailing
            ' pieces. For -14, any other count than 5 is fatal; for other codes, a mismatch only
            ' shows a warning.
            If codigos.Length - 2 <> numColumnasRes Then
                Select Case CodFecha
                    Case -14
                        If codigos.Length <> 5 Then
                            MsgBox(My.Resources.FaltanCodigos, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                            LectCorrecta = False
                            Exit Sub
                        End If
                    Case Else
                        MsgBox(My.Resources.NoCoincidenciaCodigos)
                End Select

            End If
creaTablasCodigos:
            'Creacion de las tablas que almacenan los codigos
            For j As Integer = 1 To numColumnasRes
                ' The columns are Int32, so the code strings from CODELEMENTOS are converted when
                ' they are assigned.
                Dim colum As New DataColumn("Cod_" & j, Type.GetType("System.Int32"))
                If Not observed Then DT_Datos_Codigos.Columns.Add(colum)
                If observed Then DT_Datos_CodigosObserv.Columns.Add(colum)
            Next
            If Not observed Then
                For j As Integer = 1 To numColumnasRes
                    If codigos IsNot Nothing Then
                        Dim vectoraux() As String = Split(codigos(j), vbTab)

                        ' Skips the first numColumFech fields of each code line, the same as the
                        ' values lines. For example, with 2 date columns and 3 series, fields 2 to
                        ' 4 are read. Rows are added only on the first label pass.
                        For k As Integer = numColumFech To DT_Datos_Series.Rows.Count + numColumFech - 1
                            If j = 1 Then
                                DT_Datos_Codigos.Rows.Add()

                            End If
                            DT_Datos_Codigos.Rows(k - numColumFech)(j - 1) = vectoraux(k)

                        Next
                    Else
                        ' DefaultView.ToTable(True, …) lists the distinct labels of column j in
                        ' order of first appearance. Each series gets the 1-based position of its
                        ' label, so labels A, B, A become codes 1, 2, 1.
                        Dim unicosCodigos As DataTable = (From row As DataRow In DT_Datos_Series.Select()).CopyToDataTable.DefaultView.ToTable(True, DT_Datos_Series.Columns(j - 1).ColumnName)
                        For k As Integer = 0 To DT_Datos_Series.Rows.Count - 1
                            If j = 1 Then
                                DT_Datos_Codigos.Rows.Add()
                            End If
                            For z As Integer = 0 To unicosCodigos.Rows.Count - 1
                                If DT_Datos_Series.Rows(k)(j - 1) = unicosCodigos.Rows(z)(0) Then
                                    DT_Datos_Codigos.Rows(k)(j - 1) = z + 1
                                    Exit For
                                End If

                            Next
                        Next
                    End If
                Next
            Else
                For j As Integer = 1 To numColumnasRes
                    If codigos IsNot Nothing Then
                        Dim vectoraux() As String = Split(codigos(j), vbTab)

                        For k As Integer = numColumFech To DT_Datos_Series_Obs.Rows.Count + numColumFech - 1
                            If j = 1 Then
                                DT_Datos_CodigosObserv.Rows.Add()

                            End If
                            DT_Datos_CodigosObserv.Rows(k - numColumFech)(j - 1) = vectoraux(k)

                        Next
                    Else
                        Dim unicosCodigos As DataTable = (From row As DataRow In DT_Datos_Series_Obs.Select()).CopyToDataTable.DefaultView.ToTable(True, DT_Datos_Series_Obs.Columns(j - 1).ColumnName)
                        For k As Integer = 0 To DT_Datos_Series_Obs.Rows.Count - 1
                            If j = 1 Then
                                DT_Datos_CodigosObserv.Rows.Add()
                            End If
                            For z As Integer = 0 To unicosCodigos.Rows.Count - 1
                                If DT_Datos_Series_Obs.Rows(k)(j - 1) = unicosCodigos.Rows(z)(0) Then
                                    DT_Datos_CodigosObserv.Rows(k)(j - 1) = z + 1
                                    Exit For
                                End If

                            Next
                        Next
                    End If
                Next
            End If
            ' Uses the code of the file actually being read. Codes -16 to -11 require all four
            ' date-range tags, and any missing tag ends the read with FaltaInfoFecha.
            Dim codFechaArchivo As Integer = 0
            If Not observed Then
                codFechaArchivo = CodFecha
            Else
                codFechaArchivo = CodFecha_Obs
            End If

            If -17 < codFechaArchivo And codFechaArchivo < -10 Then
                valorEtiqueta = LectorComand.DameValor("ANIINI", 0)

                If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                    Aniini = Convert.ToInt32(valorEtiqueta)
                Else
                    GoTo errorLectura
                End If
                valorEtiqueta = LectorComand.DameValor("MESINI", 0)

                If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                    mesini = Convert.ToInt32(valorEtiqueta)
                Else
                    GoTo errorLectura
                End If

                valorEtiqueta = LectorComand.DameValor("ANIFIN", 0)
                If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                    anifin = Convert.ToInt32(valorEtiqueta)
                Else
                    GoTo errorLectura
                End If
                valorEtiqueta = LectorComand.DameValor("MESFIN", 0)

                If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                    mesfin = Convert.ToInt32(valorEtiqueta)
                Else
                    GoTo errorLectura
                End If

                GoTo fecha_entrada

errorLectura:
                MsgBox(My.Resources.FaltaInfoFecha, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                LectCorrecta = False
                Exit Sub
fecha_entrada:
            End If
            ' Lists every month from the start to the end, both included. For example, 11/2000 to
            ' 2/2001 gives 11/2000, 12/2000, 1/2001 and 2/2001. If the start is after the end,
            ' only the start month is listed. The test uses the simulated CodFecha for both kinds
            ' of read.
            If CodFecha = -14 Then
                Dim mes As Integer = mesini
                Dim ann As Integer = Aniini
                ReDim vectMeses(0)
                vectMeses(0) = CStr(mes) & "/" & CStr(ann)
                mes = mes + 1
                If mes > 12 Then
                    mes = 1
                    ann = ann + 1
                End If
                Do While ann <= anifin
                    If ann = anifin Then
                        If mes > mesfin Then
                            Exit Do
                        End If
                    End If
                    ReDim Preserve vectMeses(vectMeses.Length)
                    vectMeses(vectMeses.Length - 1) = CStr(mes) & "/" & CStr(ann)
                    mes = mes + 1
                    If mes > 12 Then
                        mes = 1
                        ann = ann + 1
                    End If
                Loop
            End If

            'Lectura de la etiqueta GARANTIAS
            valorEtiqueta = LectorComand.DameValor("GARANTIAS", 0)

            ' Spaces are removed and the text is split on CR. Piece 1 holds the column names, and
            ' pieces 2 to the second-to-last hold the rows. Each line ends in a tab, so its last
            ' empty field is dropped.
            If valorEtiqueta <> "False" And valorEtiqueta <> "" Then
                valorEtiqueta = valorEtiqueta.Replace(" ", "")
                Dim vectorAux() As String = valorEtiqueta.Split(vbCr)
                Dim vectorColum() As String = vectorAux(1).Split(vbTab)
                For i As Integer = 0 To vectorColum.Length - 2
                    ' The names have their line feed trimmed. The row values keep it on their
                    ' first field, which ExportarResultsToBD removes later.
                    Dim col As New DataColumn(vectorColum(i).Trim(vbLf), Type.GetType("System.String"))
                    If Not observed Then DT_Garantias.Columns.Add(col)
                    If observed Then DT_GarantiasObserv.Columns.Add(col)
                Next
                For i As Integer = 2 To vectorAux.Length - 2
                    vectorColum = Nothing
                    vectorColum = vectorAux(i).Split(vbTab)
                    ReDim Preserve vectorColum(vectorColum.Length - 2)
                    If Not observed Then DT_Garantias.Rows.Add(vectorColum)
                    If observed Then DT_GarantiasObserv.Rows.Add(vectorColum)
                Next
            End If

            ' The values are read only after every header check has passed, because they depend on
            ' numColumFech, numResult and SerieTabla.
            Call LecturaValores(observed)
        Else
            MsgBox(My.Resources.ErrorEnArchivo, MsgBoxStyle.Critical, My.Resources.msgAtencion)
            LectCorrecta = False
        End If
    End Sub

    ''' <summary>
    ''' Parses the tab-separated values into matrizvalores(column, line), moves the series columns
    ''' into the matrix for the kind of data being read, and builds the x labels from the date
    ''' columns according to the date code.
    ''' </summary>
    Public Sub LecturaValores(ByVal observad As Boolean)
        Dim valorres As String = ""
        Dim matrizvalores(,) As Double
        If Not SerieTabla Then
            Try
                valorres = LectorComand.DameValor("SERIES", 0)
                ' Drops the first two and last two characters of the SERIES content before
                ' splitting it into lines.
                valorres = valorres.Remove(0, 2)
                valorres = valorres.Remove(valorres.Length - 2, 2)
            Catch ex As Exception
                MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, "SERIES"), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                LectCorrecta = False
                Exit Sub
            End Try
        Else
            If IO.File.Exists(rutaArchivoValores) Then
                valorres = My.Computer.FileSystem.ReadAllText(rutaArchivoValores, System.Text.Encoding.Default)
            Else
                MsgBox(String.Format(My.Resources.ErrorEnLecturaEtiqueta, rutaArchivoValores), MsgBoxStyle.Critical, My.Resources.msgAtencion)
                LectCorrecta = False
                Exit Sub
            End If
        End If

        Dim lineas As String() = Split(valorres, vbNewLine)
        ' A trailing line break leaves an empty last piece, which is dropped so it does not count
        ' as a time step.
        If lineas(lineas.Length - 1) = "" Then
            ReDim Preserve lineas(lineas.Length - 2)
        End If
        Try
            For i As Integer = 0 To lineas.Length - 1
                Dim lin As String = lineas(i)
                ' Trailing tabs and spaces are removed so that line ends do not add empty columns.
                lin = lin.TrimEnd(vbTab)
                lin = lin.TrimEnd(" ")
                lineas(i) = lin
            Next
            Dim columnas As String() = Split(lineas(0), vbTab)

            ' The first line must have room for the date columns plus every series. For example, 2
            ' date columns and 3 series need at least 5 fields.
            If columnas.Length < numColumFech + numResult Then
                MsgBox(My.Resources.numColumnResultados, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                LectCorrecta = False
                Exit Sub
            End If
            If columnas.Length = 1 Then
                If CodFecha = 0 Then
                    MsgBox(My.Resources.resultadosNoOrganizados)
                    LectCorrecta = False
                    Exit Sub

                End If
            End If

            ' The matrix is sized from the first line. A longer later line overflows the matrix
            ' and ends in errorMatrizSeries; a shorter one leaves zeros in place.
            ReDim matrizvalores(columnas.Length - 1, lineas.Length - 1)
            For i As Integer = 0 To lineas.Length - 1
                lineas(i) = lineas(i).TrimEnd(vbTab)
                columnas = Nothing
                columnas = Split(lineas(i), vbTab)

                For j As Integer = 0 To columnas.Length - 1
                    matrizvalores(j, i) = Convert.ToDouble(columnas(j))
                Next
            Next
            If Not observad Then
                ' Sized from the column count of the last line, which is the one still held in
                ' columnas. Only the date columns are dropped, so the row index stays the series
                ' index.
                ReDim MatrixValores(columnas.Length - numColumFech - 1, lineas.Length - 1)
                For i As Integer = 0 To lineas.Length - 1
                    For j As Integer = 0 To columnas.Length - numColumFech - 1
                        MatrixValores(j, i) = matrizvalores(j + numColumFech, i)
                    Next
                Next
            Else
                ReDim MatrixValores_Obs(columnas.Length - numColumFech - 1, lineas.Length - 1)
                For i As Integer = 0 To lineas.Length - 1
                    For j As Integer = 0 To columnas.Length - numColumFech - 1
                        MatrixValores_Obs(j, i) = matrizvalores(j + numColumFech, i)
                    Next
                Next
            End If

        Catch ex As Exception
            MsgBox(My.Resources.errorMatrizSeries, MsgBoxStyle.Critical, My.Resources.msgAtencion)
            LectCorrecta = False
            Exit Sub
        End Try
        Dim vectorfechas() As Double

        Try
            Dim codFechaArchivo As Integer = 0
            If Not observad Then
                codFechaArchivo = CodFecha
            Else
                codFechaArchivo = CodFecha_Obs
            End If
            Select Case codFechaArchivo
                Case 0
                    ' With no date columns, the x labels are simply 1 to n.
                    ReDim vectorfechas(lineas.Length - 1)

                    For r = 0 To vectorfechas.Length - 1
                        vectorfechas(r) = r + 1
                    Next
                    If Not observad Then
                        Abcisas = vectorfechas
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For k = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, k) = Abcisas(k)
                        Next
                    Else
                        Abcisas_Obs = vectorfechas
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For k = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, k) = Abcisas_Obs(k)
                        Next
                    End If

                Case -1
                    Dim vectorfechas2() As DateTime

                    ReDim vectorfechas2(lineas.Length - 1)
                    For r = 0 To vectorfechas2.Length - 1
                        ' Builds a date from the year in column 0, as 1 January of that year. The
                        ' text is parsed day-month-year under the forced culture.
                        vectorfechas2(r) = Convert.ToDateTime("1-1-" & matrizvalores(0, r))
                    Next
                    If Not observad Then
                        Abcisas = vectorfechas2
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For k = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, k) = matrizvalores(0, k)
                        Next
                    Else
                        Abcisas_Obs = vectorfechas2
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For k = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, k) = matrizvalores(0, k)
                        Next
                    End If

                Case -2
                    Dim vectorfechas2() As DateTime

                    ReDim vectorfechas2(lineas.Length - 1)
                    For r = 0 To vectorfechas2.Length - 1
                        ' Column 0 is the month and column 1 is the year, so 3 and 2005 give 1
                        ' March 2005. Both numbers are kept as separate date parts.
                        vectorfechas2(r) = Convert.ToDateTime("1-" & matrizvalores(0, r) & "-" & matrizvalores(1, r))
                    Next
                    If Not observad Then
                        Abcisas = vectorfechas2
                        ReDim Abcisas_Separadas(1, Abcisas.Length - 1)
                        For k = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, k) = matrizvalores(0, k)
                            Abcisas_Separadas(1, k) = matrizvalores(1, k)
                        Next
                    Else
                        Abcisas_Obs = vectorfechas2
                        ReDim Abcisas_Separadas_Obs(1, Abcisas_Obs.Length - 1)
                        For k = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, k) = matrizvalores(0, k)
                            Abcisas_Separadas_Obs(1, k) = matrizvalores(1, k)
                        Next
                    End If

                Case -3
                    Dim vectorfechas2() As DateTime

                    ReDim vectorfechas2(lineas.Length - 1)
                    For r = 0 To vectorfechas2.Length - 1
                        ' Columns 0, 1 and 2 are joined as day-month-year.
                        vectorfechas2(r) = Convert.ToDateTime(matrizvalores(0, r) & "-" & matrizvalores(1, r) & "-" & matrizvalores(2, r))
                    Next
                    If Not observad Then
                        Abcisas = vectorfechas2
                        ReDim Abcisas_Separadas(2, Abcisas.Length - 1)
                        For k = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, k) = matrizvalores(0, k)
                            Abcisas_Separadas(1, k) = matrizvalores(1, k)
                            Abcisas_Separadas(2, k) = matrizvalores(2, k)
                        Next
                    Else
                        Abcisas_Obs = vectorfechas2
                        ReDim Abcisas_Separadas_Obs(2, Abcisas_Obs.Length - 1)
                        For k = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, k) = matrizvalores(0, k)
                            Abcisas_Separadas_Obs(1, k) = matrizvalores(1, k)
                            Abcisas_Separadas_Obs(2, k) = matrizvalores(2, k)
                        Next
                    End If
                Case -4
                    Dim vectSem As String()
                    ReDim vectSem(lineas.Length - 1)
                    For r = 0 To vectSem.Length - 1
                        ' Week labels: a resource prefix followed by the number in column 0.
                        vectSem(r) = My.Resources.lbSemana & matrizvalores(0, r)
                    Next
                    If Not observad Then
                        Abcisas = vectSem
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For k = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, k) = matrizvalores(0, k)
                        Next
                    Else
                        Abcisas_Obs = vectSem
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For k = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, k) = matrizvalores(0, k)
                        Next
                    End If
                Case -5
                    Dim vectorfechas2() As DateTime

                    ReDim vectorfechas2(lineas.Length - 1)
                    For r = 0 To vectorfechas2.Length - 1
                        ' Months only: column 0 is combined with a fixed year 2000, so the dates
                        ' can be ordered.
                        vectorfechas2(r) = Convert.ToDateTime("1-" & matrizvalores(0, r) & "-2000")
                    Next
                    If Not observad Then
                        Abcisas = vectorfechas2
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For k = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, k) = matrizvalores(0, k)
                        Next
                    Else
                        Abcisas_Obs = vectorfechas2
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For k = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, k) = matrizvalores(0, k)
                        Next
                    End If
                Case -6
                    MsgBox(My.Resources.FormatoFechaNoProgramado, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                Case -7
                    MsgBox(My.Resources.FormatoFechaNoProgramado, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                Case -8
                    MsgBox(My.Resources.FormatoFechaNoProgramado, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                ' The dates are generated from MESINI/ANIINI to MESFIN/ANIFIN, one per values
                ' line, with month and year as the two date parts. The month count must equal the
                ' line count; for example, 1/2000 to 12/2001 needs 24 lines.
                Case -15, -14, -12, -11
                    'obtenemos todas las posibles fechas
                    Dim vectorfechas2() As DateTime
                    ReDim vectorfechas2(lineas.Length - 1)
                    If Not observad Then ReDim Abcisas_Separadas(0 To 1, 0 To vectorfechas2.Length - 1) Else ReDim Abcisas_Separadas_Obs(0 To 1, 0 To vectorfechas2.Length - 1)
                    Dim ind As Integer = 0
                    Dim mes As Integer = mesini
                    Dim anio As Integer = Aniini
                    While anio < anifin + 1
                        If mes = mesfin + 1 And anio = anifin Then
                            Exit While
                        End If
                        If ind = lineas.Length Then
                            MsgBox(My.Resources.NoCoincidenciaFechasSeries, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                            LectCorrecta = False
                            Exit Sub
                        End If
                        vectorfechas2(ind) = Convert.ToDateTime("1-" & mes & "-" & anio)
                        If Not observad Then
                            Abcisas_Separadas(0, ind) = CStr(mes)
                            Abcisas_Separadas(1, ind) = CStr(anio)
                        Else
                            Abcisas_Separadas_Obs(0, ind) = CStr(mes)
                            Abcisas_Separadas_Obs(1, ind) = CStr(anio)
                        End If
                        mes = mes + 1
                        If mes > 12 Then
                            mes = 1
                            anio = anio + 1
                        End If
                        ind = ind + 1
                    End While

                    If ind <> lineas.Length Then
                        MsgBox(My.Resources.NoCoincidenciaFechasSeries, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                        LectCorrecta = False
                        Exit Sub
                    End If
                    If Not observad Then Abcisas = vectorfechas2 Else Abcisas_Obs = vectorfechas2
                Case -13
                    MsgBox(My.Resources.FormatoFechaNoProgramado, MsgBoxStyle.Critical, My.Resources.msgAtencion)
                    LectCorrecta = False
                    Exit Sub
                ' Positive codes and any code not listed above join the values of the date columns
                ' with '-'. For example, 2010 and 3 become "2010-3".
                Case Else
                    Dim vectorfecha As String()
                    ReDim vectorfecha(lineas.Length - 1)
                    For r = 0 To vectorfecha.Length - 1
                        For col = 0 To numColumFech - 1
                            vectorfecha(r) = vectorfecha(r) & matrizvalores(col, r) & "-"
                        Next
                        vectorfecha(r) = vectorfecha(r).TrimEnd("-")
                    Next
                    If Not observad Then
                        Abcisas = vectorfecha
                        ReDim Abcisas_Separadas(numColumFech - 1, Abcisas.Length - 1)
                        For r = 0 To Abcisas.length - 1
                            For col = 0 To numColumFech - 1
                                Abcisas_Separadas(col, r) = matrizvalores(col, r)
                            Next
                        Next
                    Else
                        Abcisas_Obs = vectorfecha
                        ReDim Abcisas_Separadas_Obs(numColumFech - 1, Abcisas_Obs.Length - 1)
                        For r = 0 To Abcisas_Obs.length - 1
                            For col = 0 To numColumFech - 1
                                Abcisas_Separadas_Obs(col, r) = matrizvalores(col, r)
                            Next
                        Next
                    End If
            End Select
        Catch ex As Exception
            MsgBox(My.Resources.errorEnLectAbscisas, MsgBoxStyle.Critical, My.Resources.msgAtencion)
            LectCorrecta = False
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Returns how many date columns precede the series for a negative code, and sets TipoSerie
    ''' and, except for -14, TituloEjeX. Case Else returns the code itself, so 0 gives 0, and
    ''' LecturaDetallada subtracts numResult itself for positive codes.
    ''' </summary>
    Public Function ConfigTabla(ByVal codigo As Double) As Integer

        Select Case codigo
            Case -1
                TipoSerie = TipoSeries.SerieAnual
                TituloEjeX = My.Resources.lbFecha
                Return 1
            Case -2
                TipoSerie = TipoSeries.SerieMensual
                TituloEjeX = My.Resources.lbFecha
                Return 2
            Case -3
                TipoSerie = TipoSeries.SerieDiaria
                TituloEjeX = My.Resources.lbFecha
                Return 3
            Case -4
                TipoSerie = TipoSeries.SerieString
                TituloEjeX = My.Resources.lbFecha
                Return 1
            Case -5
                TipoSerie = TipoSeries.SerieMensual
                TituloEjeX = My.Resources.lbFecha
                Return 1
            Case -6
                TipoSerie = TipoSeries.SerieString
                TituloEjeX = My.Resources.lbFecha
                Return 2
            Case -7
                TipoSerie = TipoSeries.SerieString
                TituloEjeX = My.Resources.lbFecha
                Return 2
            Case -8
                TipoSerie = TipoSeries.SerieHoraria
                TituloEjeX = My.Resources.lbFecha
                Return 4
            Case -11
                ' For simulated data these dates are generated from the date-range tags, so there
                ' are no date columns. For observed data, month and year columns are present.
                If Not observados Then
                    TipoSerie = TipoSeries.SerieMensual
                    TituloEjeX = My.Resources.lbFecha
                    Return 0
                Else
                    Return 2
                End If
            Case -12
                If Not observados Then
                    TipoSerie = TipoSeries.SerieMensual
                    TituloEjeX = My.Resources.lbFecha
                    Return 0
                Else
                    Return 2
                End If
            Case -13
                TipoSerie = TipoSeries.SerieMensual
                TituloEjeX = My.Resources.lbFecha
                Return 3
            Case -14
                TipoSerie = TipoSeries.SerieMensual
                Return 0
            Case -15
                If Not observados Then
                    TipoSerie = TipoSeries.SerieMensual
                    TituloEjeX = My.Resources.lbFecha
                    Return 0
                Else
                    Return 2
                End If


            Case Else
                Return codigo
        End Select
    End Function

    ''' <summary>
    ''' Writes the selected simulated results to ResulMensualHistor, and guarantees to
    ''' ResulGarantias when result 30 is selected, via CSV files in rutaEscenario. With
    ''' VisibleWindows False no dialog is shown and listResult is used as given.
    ''' selectorResultados.BDfromProyecto, preset from inBDaqt, chooses between the project
    ''' database at rutaBDAQT and a fresh RESULTADOS.mdb.
    ''' </summary>
    Public Sub ExportarResultsToBD(Optional ByVal VisibleWindows As Boolean = True, Optional ByVal listResult As List(Of Integer) = Nothing, Optional ByVal inBDaqt As Boolean = True, Optional ByVal fromEvalHid As Boolean = False)
#Region "preparacion selector resultados"
        ' Host window for the result selector. It is only shown when VisibleWindows is True.
        Dim FormConfig As New Form()
        FormConfig.Width = 320
        FormConfig.Height = 480
        FormConfig.ShowInTaskbar = False

        Dim selectorResultados As New ExportarToBD
        selectorResultados.Parent = FormConfig
        If listResult IsNot Nothing Then
            selectorResultados.CodigosResultados = listResult

        End If
        ' Setting this before the dialog lets the user change the database choice; with no dialog,
        ' inBDaqt decides it.
        selectorResultados.BDfromProyecto = inBDaqt
        If VisibleWindows Then
            FormConfig.ShowDialog()
            ' Cancelling the selector stops the export before anything has been written.
            If selectorResultados.DialogResultOk = False Then
                Exit Sub
            End If
        End If
#End Region
        Call CreateFormAvisos()
        Dim resultados As List(Of Integer)
        If VisibleWindows Then
            resultados = selectorResultados.CodigosResultados
        Else
            resultados = listResult
        End If

        ' An empty list stops the export; a Nothing list is not rejected here.
        If resultados IsNot Nothing Then
            If resultados.Count = 0 Then
                MsgBox(My.Resources.NoResultadosExportar)
                Exit Sub
            End If
        End If

        mAvisos.MensajeLabel = My.Resources.preparandoBDexportar
        FormAvisos.Show()

        ' PrepararBD empties both result tables in the project database, while CrearNuevaBD copies
        ' the template and drops its other tables. Both set mBDexportar.
        If selectorResultados.BDfromProyecto Then
            If Not PrepararBD() Then
                FormAvisos.Close()
                Exit Sub
            End If
        Else
            If Not CrearNuevaBD() Then
                FormAvisos.Close()
                Exit Sub
            End If
        End If

        ' Row i of the code table belongs to series i, because both come from the same read. The
        ' columns hold the values from the CODELEMENTOS lines.
        Dim Codigos As DataTable = DameContenidoCodigos
        mAvisos.MensajeLabel = My.Resources.preparandoResuladosExportar
        Try
            If Not fromEvalHid Then
                ' The CSV uses the original list separator, and schema.ini below declares the same
                ' delimiter, so the text driver splits the fields correctly.
                Using sw As New IO.StreamWriter(IO.Path.Combine(rutaEscenario, "exportar.csv"), False, System.Text.Encoding.Default)
                    sw.WriteLine("CodElemento" & originalListSeparator & "CodEscenario" & originalListSeparator & "Annio" & originalListSeparator & "Mes" & originalListSeparator & "Valor" & originalListSeparator & "TipoDato" & originalListSeparator & "CodDato")
                    For i As Integer = 0 To Codigos.Rows.Count - 1
                        If resultados.Contains(Codigos.Rows(i)(0)) Then
                            Dim valores As String() = Me(i)
                            Dim fechasSeparadas As Object(,) = DameLeySeparX(i)
                            ' For result 40, column 2 is written as the element and the data type
                            ' is fixed at 302. Other results write column 1 as the element and
                            ' column 2 as the type.
                            If Codigos.Rows(i)(0) = 40 Then
                                'preparacion datos para resulmensualhistor
                                For j As Integer = 0 To valores.Length - 1
                                    'tipo dato 302 para garantias
                                    sw.WriteLine(Codigos.Rows(i)(2) & originalListSeparator & CodEscenario & originalListSeparator & fechasSeparadas(1, j) & originalListSeparator & fechasSeparadas(0, j) & originalListSeparator & valores(j) & originalListSeparator & "302" & originalListSeparator & "0")
                                Next
                            Else
                                For j As Integer = 0 To valores.Length - 1
                                    sw.WriteLine(Codigos.Rows(i)(1) & originalListSeparator & CodEscenario & originalListSeparator & fechasSeparadas(1, j) & originalListSeparator & fechasSeparadas(0, j) & originalListSeparator & valores(j) & originalListSeparator & Codigos.Rows(i)(2) & originalListSeparator & "0")
                                Next

                            End If
                        End If
                    Next
                End Using
            Else
                ' In this branch every series is written, with column 0 as the element and column
                ' 1 as the data type.
                Using sw As New IO.StreamWriter(IO.Path.Combine(rutaEscenario, "exportar.csv"), False, System.Text.Encoding.Default)
                    sw.WriteLine("CodElemento" & originalListSeparator & "CodEscenario" & originalListSeparator & "Annio" & originalListSeparator & "Mes" & originalListSeparator & "Valor" & originalListSeparator & "TipoDato" & originalListSeparator & "CodDato")
                    For i As Integer = 0 To Codigos.Rows.Count - 1
                        Dim valores As String() = Me(i)
                        Dim fechasSeparadas As Object(,) = DameLeySeparX(i)
                        For j As Integer = 0 To valores.Length - 1
                            sw.WriteLine(Codigos.Rows(i)(0) & originalListSeparator & CodEscenario & originalListSeparator & fechasSeparadas(1, j) & originalListSeparator & fechasSeparadas(0, j) & originalListSeparator & valores(j) & originalListSeparator & Codigos.Rows(i)(1) & originalListSeparator & "0")
                        Next
                    Next
                End Using
            End If
        Catch ex As Exception
            MsgBox(My.Resources.errorProcesamientoResultados, MsgBoxStyle.Critical)
            FormAvisos.Close()
            Exit Sub
        End Try
        mAvisos.MensajeLabel = My.Resources.exportandoResultados
        ' schema.ini sits next to the CSV and tells the text driver its delimiter, header row and
        ' '.' decimals.
        Using sw As New IO.StreamWriter(rutaEscenario & "\schema.ini", False, System.Text.Encoding.Default)
            sw.WriteLine("[exportar.csv]")
            sw.WriteLine("DecimalSymbol = .")
            sw.WriteLine("ColNameHeader = True")
            sw.WriteLine("Format=Delimited(" & originalListSeparator & ")")
        End Using
        Try
            mBDexportar.AbrirBDA()
            ' The CSV is copied into a temporary table through the text driver, appended to the
            ' result table, and then the temporary table is dropped.
            mBDexportar.InserSQL("SELECT * INTO [ResulMensualHistor2] FROM [Text;Database=" & rutaEscenario & ";Hdr=Yes].[exportar.csv]")
            mBDexportar.InserSQL("INSERT INTO ResulMensualHistor SELECT * FROM ResulMensualHistor2;")
            mBDexportar.InserSQL("DROP TABLE ResulMensualHistor2;")
            mBDexportar.CerrarBDA()

        Catch ex As Exception
            MsgBox(My.Resources.errorEscribirResultsBD, MsgBoxStyle.Critical)
            FormAvisos.Close()
            Exit Sub
        End Try
        If Not fromEvalHid Then
            ' Guarantees are exported only outside the fromEvalHid path, and only when result 30
            ' was selected.
            If resultados.Contains(30) Then
                'preparamos datos para resulgarantias
                mAvisos.MensajeLabel = My.Resources.preparandoGarantías
                Using sw As New IO.StreamWriter(IO.Path.Combine(rutaEscenario, "exportar.csv"), False, System.Text.Encoding.Default)
                    sw.WriteLine("CodEscenario" & originalListSeparator & "CodElemento" & originalListSeparator & "XFAV1" & originalListSeparator & "XFAV2" & originalListSeparator & "XFAV10" & originalListSeparator & "GARUTAH" & originalListSeparator & "XFALL" & originalListSeparator & "GAR" & originalListSeparator & "GARV" & originalListSeparator & "XDFMX" & originalListSeparator & "XDFMX2" & originalListSeparator & "XFALLPH" & originalListSeparator & "GARPH" & originalListSeparator & "XFAUM" & originalListSeparator & "XFAU10")
                    For i As Integer = 0 To Codigos.Rows.Count - 1
                        ' Uses only code rows for result 30 with type 304. The guarantee column
                        ' named after the element supplies rows 4, 5, 6, 0, 1, 2, 3, 7 and 8 in
                        ' the order of the header, with zeros for GARUTAH, GAR, GARV and GARPH. An
                        ' empty guarantee table ends the loop.
                        If Codigos.Rows(i)(0) = 30 And Codigos.Rows(i)(2) = 304 Then
                            Dim dtgarantias As DataTable = DameGarantias
                            If dtgarantias.Columns.Count <> 0 Then
                                For j As Integer = 0 To dtgarantias.Columns.Count - 1
                                    If Codigos.Rows(i)(1) = dtgarantias.Columns(j).ColumnName Then
                                        Dim cadena As String = CodEscenario & originalListSeparator & Codigos.Rows(i)(1) & originalListSeparator & dtgarantias.Rows(4)(j) & originalListSeparator & dtgarantias.Rows(5)(j) & originalListSeparator & dtgarantias.Rows(6)(j) & originalListSeparator & "0" & originalListSeparator & dtgarantias.Rows(0)(j) & originalListSeparator & "0" & originalListSeparator & "0" & originalListSeparator & dtgarantias.Rows(1)(j) & originalListSeparator & dtgarantias.Rows(2)(j) & originalListSeparator & dtgarantias.Rows(3)(j) & originalListSeparator & "0" & originalListSeparator & dtgarantias.Rows(7)(j) & originalListSeparator & dtgarantias.Rows(8)(j)
                                        ' Removes the line feed that the first guarantee field
                                        ' keeps from splitting on CR.
                                        cadena = cadena.Replace(vbCr, "")
                                        cadena = cadena.Replace(vbLf, "")
                                        sw.WriteLine(cadena)
                                        Exit For
                                    End If
                                Next
                            Else
                                Exit For
                            End If
                        End If
                    Next

                End Using

                mAvisos.MensajeLabel = My.Resources.exportandoGarantías
                Try
                    mBDexportar.AbrirBDA()
                    mBDexportar.InserSQL("SELECT * INTO [ResulGarantias2] FROM [Text;Database=" & rutaEscenario & ";Hdr=Yes].[exportar.csv]")
                    mBDexportar.InserSQL("INSERT INTO ResulGarantias SELECT * FROM ResulGarantias2;")
                    mBDexportar.InserSQL("DROP TABLE ResulGarantias2;")
                    mBDexportar.CerrarBDA()

                Catch ex As Exception
                    MsgBox(My.Resources.errorEscribirResultsBD, MsgBoxStyle.Critical)
                    FormAvisos.Close()
                    Exit Sub
                End Try
            End If
        End If

        FormAvisos.Close()
        Try
            ' The temporary files are deleted, and any failure to delete them is ignored.
            IO.File.Delete(IO.Path.Combine(rutaEscenario, "exportar.csv"))
        Catch ex As Exception
        End Try
        Try
            IO.File.Delete(IO.Path.Combine(rutaEscenario, "schema.ini"))
        Catch ex As Exception
        End Try
        MsgBox(My.Resources.exportacionCompletaSIMGES, MsgBoxStyle.Information)
    End Sub

    Private Function CrearNuevaBD() As Boolean
        Try
            ' Overwrites RESULTADOS.mdb with the template from the application folder on every
            ' call.
            IO.File.Copy(IO.Path.Combine(Application.StartupPath, "bdDALVOLOR.0"), IO.Path.Combine(rutaEscenario, "RESULTADOS.mdb"), True)

        Catch ex As Exception
            MsgBox(My.Resources.errorCopiaBDdefecto, MsgBoxStyle.Critical)
            Return False
        End Try
        Try
            mBDexportar = New EditorBDA(IO.Path.Combine(rutaEscenario, "RESULTADOS.mdb"), CodEscenario)
        Catch ex As Exception
            MsgBox(My.Resources.errorOpenBDresultados, MsgBoxStyle.Critical)
            Return False
        End Try
        Try
            Dim Tablas As DataTable = mBDexportar.DameTablasBD 'tabla esquema que almacena los nombres de las tablas
            'eliminación en la BD de todas las tablas
            For Each row As DataRow In Tablas.Rows
                ' Keeps the two result tables and any table whose schema type is ACCESS TABLE or
                ' SYSTEM TABLE, and drops every other table.
                If Not (row("TABLE_NAME") = "ResulMensualHistor" Or row("TABLE_NAME") = "ResulGarantias") Then
                    If Not (row("TABLE_TYPE") = "ACCESS TABLE" Or row("TABLE_TYPE") = "SYSTEM TABLE") Then
                        mBDexportar.InserSQL("DROP TABLE " & row("TABLE_NAME"))
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(My.Resources.errorPrerparaBDresultados, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function
    Private Function PrepararBD() As Boolean
        Try
            ' Path.Combine with a single element returns rutaBDAQT unchanged.
            mBDexportar = New EditorBDA(IO.Path.Combine(New String() {rutaBDAQT}), CodEscenario)
        Catch ex As Exception
            MsgBox(My.Resources.errorOpenBDproyecto, MsgBoxStyle.Critical)
            Return False
        End Try
        Try
            mBDexportar.AbrirBDA()
            ' Deletes every row of both result tables, whatever its scenario, before the new rows
            ' are appended.
            mBDexportar.InserSQL("DELETE ResulMensualHistor.* " & _
                                 "FROM ResulMensualHistor;")
            mBDexportar.InserSQL("DELETE ResulGarantias.* " & _
                                 "FROM ResulGarantias;")

            mBDexportar.CerrarBDA()
        Catch ex As Exception
            MsgBox(My.Resources.errorBorrarResultadosPrevios, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates a new borderless, centred status window on each call. mAvisos.MensajeLabel changes
    ''' its text.
    ''' </summary>
    Private Sub CreateFormAvisos()
        FormAvisos = New Form()
        FormAvisos.ShowInTaskbar = False
        FormAvisos.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FormAvisos.Width = 480
        FormAvisos.Height = 100
        FormAvisos.StartPosition = FormStartPosition.CenterScreen

        mAvisos = New VisorAvisos
        mAvisos.Parent = FormAvisos
    End Sub

    ''' <summary>
    ''' Builds or updates gdgescal.mdb and gdgescal.xls in rutaEscenario. If the workbook exists,
    ''' the user chooses. Yes rebuilds both from the templates and reloads the observed data. No
    ''' only adds a simulated label to the existing gdgescal.mdb.
    ''' </summary>
    Public Sub GenerarGD()
        Dim escribirTodo As Boolean = False
        ' Removing a trailing backslash lets the joins below add exactly one separator.
        rutaEscenario = rutaEscenario.TrimEnd("\")
        If IO.File.Exists(rutaEscenario & "\gdgescal.xls") Then
            Dim respuesta As MsgBoxResult = MsgBox(My.Resources.crearActualizarGD, MsgBoxStyle.YesNo)
            If respuesta = MsgBoxResult.Yes Then
                escribirTodo = True
            Else
                escribirTodo = False
            End If
        Else
            escribirTodo = True
        End If

        Call CreateFormAvisos()
        ' The window is shown and then hidden at once. EscribeBD and CrearExcel make it visible
        ' while they work.
        FormAvisos.Show()
        FormAvisos.Visible = False
        If escribirTodo Then
            Try
                ' Deleting fails while the workbook is open, and that ends the whole operation.
                If IO.File.Exists(rutaEscenario & "\gdgescal.xls") Then
                    IO.File.Delete(rutaEscenario & "\gdgescal.xls")
                End If
            Catch ex As Exception
                MsgBox(My.Resources.errorExcelAbierto, MsgBoxStyle.Critical)
                Exit Sub
            End Try
            Try
                ' A failure here is ignored. CrearBDnuevoGD copies without overwrite, so a
                ' database that is still present makes that copy fail.
                IO.File.Delete(rutaEscenario & "\gdgescal.mdb")
            Catch ex As Exception
            End Try

            ' The steps run in order: the database with the simulated label, then the observed
            ' data, then the workbook. Each step stops the sequence when it fails.
            If CrearBDnuevoGD() = False Then
                FormAvisos.Close()
                Exit Sub
            End If
            If BDObservados() = False Then
                FormAvisos.Close()
                Exit Sub
            End If
            If CrearExcel() = False Then
                FormAvisos.Close()
                Exit Sub
            End If
            FormAvisos.Close()
        Else
            ' The No answer only adds a label, so an existing database is required.
            If Not IO.File.Exists(rutaEscenario & "\gdgescal.mdb") Then
                FormAvisos.Visible = False
                MsgBox(My.Resources.noBDGDactualizar)
                Exit Sub
            End If

            If CrearBDnuevoGD(False) = False Then
                FormAvisos.Close()
                Exit Sub
            End If
            FormAvisos.Close()
            MsgBox(My.Resources.GDactualizado)
        End If

    End Sub
    Public Function CrearBDnuevoGD(Optional ByVal nuevo As Boolean = True) As Boolean
        Dim exito As Boolean = False
        Dim etiqueta As String
        If nuevo Then
            Try
                ' Copies without overwrite, so gdgescal.mdb must not already exist.
                IO.File.Copy(Application.StartupPath & "\gdgescal0.mdb", rutaEscenario & "\gdgescal.mdb")
            Catch ex As Exception
                FormAvisos.Visible = False
                MsgBox(My.Resources.errorCopiaGDgescal, MsgBoxStyle.Critical)
                Return False
            End Try

        End If
        ' A cancelled or empty label writes nothing, and the function returns False.
        etiqueta = InputBox(My.Resources.msgIndicarEtiqueta, My.Resources.etiSimulados, My.Resources.etiNameSimulado)
        If etiqueta = "" Then

        Else
            If EscribeBD(rutaEscenario & "\calidad.csv", etiqueta) = False Then
                Return False
            Else
                exito = True
            End If
        End If
        Return exito
    End Function

    ''' <summary>
    ''' Replaces every Calidad row labelled eti with the rows of fileCal. It stages them through
    ''' calidad_GD.csv and the text driver, in the same way as the results export.
    ''' </summary>
    Public Function EscribeBD(ByVal fileCal As String, ByVal eti As String) As Boolean
        mAvisos.MensajeLabel = String.Format(My.Resources.escribiendoEtiqueta, eti)
        FormAvisos.Visible = True

        mcBDA = New EditorBDA(rutaEscenario & "\gdgescal.mdb", 1)
        mcBDA.AbrirBDA()
        ' Single quotes in the label are doubled so that the label stays one SQL string literal.
        mcBDA.InserSQL("DELETE Calidad.*, Calidad.Tipo" & _
                       " FROM Calidad" & _
                       " WHERE (((Calidad.Tipo)='" & Replace(eti, "'", "''") & "'));")
        mcBDA.CerrarBDA()
        Dim tablacal As New DataSet()
        mcBDA.AbrirBDA()
        ' The Calidad schema is loaded and its rows cleared, so that new rows get the table's
        ' typed columns.
        tablacal = mcBDA.dtsetConsultaBD("SELECT Calidad.* FROM Calidad", "Calidad")
        mcBDA.CerrarBDA()
        tablacal.Tables("Calidad").Rows.Clear()

        'Leer el fichero de Calidad y cargar la base de datos!
        Dim infoOrigin As String
        Try
            infoOrigin = My.Computer.FileSystem.ReadAllText(fileCal, System.Text.Encoding.Default)
        Catch ex As Exception
            FormAvisos.Visible = False
            MsgBox(String.Format(My.Resources.ComprubeFormatoAdecuado, fileCal), MsgBoxStyle.Critical)
            Exit Function
        End Try
        ' Files other than calidad.csv are converted from the original separators to '.' and ';'.
        ' For example, with ',' decimals, 3,5 becomes 3.5.
        If System.IO.Path.GetFileName(fileCal) <> "calidad.csv" Then
            If Not originalDecimalSeparator = "." Then
                infoOrigin = infoOrigin.Replace(originalDecimalSeparator, ".")
            End If
            If Not originalListSeparator = ";" Then
                infoOrigin = infoOrigin.Replace(originalListSeparator, ";")
            End If
        End If
        Dim lineasCalidad As String() = Split(infoOrigin, vbNewLine)

        For i As Integer = 1 To lineasCalidad.Length - 1
            Dim campos As String() = Split(lineasCalidad(i), ";")
            If campos.Length = 1 Then
                If i = lineasCalidad.Length - 1 Then
                    If lineasCalidad.Length - 1 = 1 Then
                        FormAvisos.Visible = False
                        MsgBox(String.Format(My.Resources.ComprubeFormatoAdecuado, fileCal))
                        Exit Function
                    Else
                        'estamos en el final del archivo calidad.csv y como mucho hay una línea en blanco
                        Exit For
                    End If
                Else
                    FormAvisos.Visible = False
                    MsgBox(String.Format(My.Resources.ComprubeFormatoAdecuado, fileCal))
                    Exit Function
                End If
            End If
            Try
                ' When the first field starts with a quote, the first three fields have their
                ' first and last characters removed. An empty first field raises here and is
                ' reported as a format error.
                If campos(0)(0) = Chr(34) Then
                    For j As Integer = 0 To 2
                        campos(j) = Mid(campos(j), 2, Len(campos(j)) - 2)
                    Next
                End If
            Catch ex As Exception
                FormAvisos.Visible = False
                MsgBox(String.Format(My.Resources.ComprubeFormatoAdecuado, fileCal))
                Exit Function
            End Try
            Dim drow As DataRow = tablacal.Tables("Calidad").NewRow()
            drow("Contaminante") = campos(0)
            Try
                ' The Fecha column is typed, so a text that cannot be converted to its type fails
                ' here.
                drow("Fecha") = campos(1)
            Catch ex As Exception
                MsgBox(String.Format(My.Resources.errorFormatoFechaGD, fileCal))
                Exit Function
            End Try
            drow("Elemento") = campos(2)
            Try
                ' Empty, "-" and "N,D," are treated as missing values.
                If campos(3) = "" Or campos(3) = "-" Or campos(3) = "N,D," Then
                    campos(3) = "-999"
                Else
                    drow("Valor") = campos(3)
                End If
            Catch ex As Exception
                FormAvisos.Visible = False
                MsgBox(String.Format(My.Resources.errorValorGD, fileCal))
                Exit Function
            End Try

            drow("Tipo") = eti
            tablacal.Tables("Calidad").Rows.Add(drow)
        Next
        ' Writes the rows back out with the original list separator, with a separator after every
        ' field, to match the schema.ini written next.
        Using sw As New IO.StreamWriter(rutaEscenario & "\calidad_GD.csv", False, System.Text.Encoding.Default)
            sw.WriteLine("Contaminante" & originalListSeparator & "Fecha" & originalListSeparator & "Elemento" & originalListSeparator & "Valor" & originalListSeparator & "Tipo")
            For Each rc As DataRow In tablacal.Tables("Calidad").Rows
                Dim Linea As String = ""
                For i As Integer = 0 To tablacal.Tables("Calidad").Columns.Count - 1
                    Linea = Linea & rc(i) & originalListSeparator

                Next
                sw.WriteLine(Linea)

            Next
        End Using

        ' Declares the type of each column, so the text driver reads Fecha as DateTime and Valor
        ' as Double.
        Using sw As New IO.StreamWriter(rutaEscenario & "\schema.ini", False, System.Text.Encoding.Default)
            sw.WriteLine("[calidad_GD.csv]")
            sw.WriteLine("DecimalSymbol = .")
            sw.WriteLine("ColNameHeader = True")
            sw.WriteLine("Format=Delimited(" & originalListSeparator & ")")
            sw.WriteLine("Col1=" & Chr(34) & "Contaminante" & Chr(34) & " Text")
            sw.WriteLine("Col2=" & Chr(34) & "Fecha" & Chr(34) & " DateTime")
            sw.WriteLine("Col3=" & Chr(34) & "Elemento" & Chr(34) & " Text")
            sw.WriteLine("Col4=" & Chr(34) & "Valor" & Chr(34) & " Double")
            sw.WriteLine("Col5=" & Chr(34) & "Tipo" & Chr(34) & " Text")
        End Using


        mcBDA.AbrirBDA()
        mcBDA.InserSQL("SELECT * INTO [Calidad2] FROM [Text;Database=" & rutaEscenario & "].[calidad_GD.csv]")
        mcBDA.InserSQL("INSERT INTO Calidad SELECT * FROM Calidad2;")
        mcBDA.InserSQL("DROP TABLE Calidad2;")
        mcBDA.CerrarBDA()

        Try
            IO.File.Delete(rutaEscenario & "\calidad_GD.csv")
        Catch ex As Exception
        End Try
        Try
            IO.File.Delete(rutaEscenario & "\schema.ini")
        Catch ex As Exception
        End Try


        mcBDA = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Asks for a file name inside rutaEscenario, with observado.csv as the default. An empty
    ''' answer skips loading observed data and still returns True.
    ''' </summary>
    Public Function BDObservados() As Boolean
        FormAvisos.Visible = False
        Dim archivoObservados As String = InputBox(My.Resources.FormatoObservadosGD, My.Resources.msgDatosObservados, "observado.csv")

        If archivoObservados <> "" Then
            If Not IO.File.Exists(rutaEscenario & "\" & archivoObservados) Then
                MsgBox(My.Resources.noFoundObservados & rutaEscenario & "\" & archivoObservados)
                Return False
            Else
                ' The observed rows are stored with the label "Observado", and their separators
                ' are converted because the file is not calidad.csv.
                If EscribeBD(rutaEscenario & "\" & archivoObservados, "Observado") = False Then
                    Return False
                End If
            End If

        End If
        Return True
    End Function

    Public Function CrearExcel() As Boolean
        mAvisos.MensajeLabel = My.Resources.creandoExcel
        FormAvisos.Visible = True
        Try
            ' Copies without overwrite; GenerarGD deletes the old workbook beforehand. A failed
            ' copy only shows a message, and the workbook is still opened.
            IO.File.Copy(Application.StartupPath & "\gdgescal0.xls", rutaEscenario & "\gdgescal.xls")
        Catch ex As Exception
            FormAvisos.Visible = False
            MsgBox(My.Resources.errorExcelGD, MsgBoxStyle.Critical)
        End Try

        Dim appExcel As Microsoft.Office.Interop.Excel.Application, libro As Microsoft.Office.Interop.Excel.Workbook
        appExcel = New Microsoft.Office.Interop.Excel.Application
        Try
            libro = appExcel.Workbooks.Open(rutaEscenario & "\gdgescal.xls")
            appExcel.Visible = False

            ' Runs the workbook's macros by name, in this order, passing rutaEscenario to the
            ' first one.
            appExcel.Run("conexion", rutaEscenario)
            appExcel.Run("creagraficodinamico")
            appExcel.Run("formatografico")
            appExcel.Run("ActualizaResultados")
            ' Excel is made visible and its references released, so the workbook stays open for
            ' the user.
            appExcel.Visible = True
            libro = Nothing
            appExcel = Nothing
        Catch ex As Exception
            FormAvisos.Visible = False
            MsgBox(My.Resources.errorCreacionGD & vbNewLine & ex.Message)
            ' On failure Excel is closed and the function returns its default value, False.
            appExcel.Quit()
            Exit Function
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Values without an explicit number continue from the previous one, so SerieString is 5 and
    ''' Series_Sin_Final is 6.
    ''' </summary>
    Public Enum TipoSeries
        SerieDiaria = 1
        SerieMensual = 2
        SerieAnual = 3
        SerieHoraria = 4
        SerieString
        Series_Sin_Final
    End Enum

#End Region

#Region "Atributos Abcisas"
    ''' <summary>
    ''' Untyped, because LecturaValores stores a Double, DateTime or String array depending on the
    ''' date code.
    ''' </summary>
    Dim Abcisas
    ''' <summary>
    ''' One row per date part and one column per time step, stored as strings.
    ''' </summary>
    Dim Abcisas_Separadas(,) As String
#End Region
#Region "Atributos"
    Dim vectorvaloresX() As String
    Dim NomAcum() As String
    Dim vectMeses(0) As String
    Dim TituloVentana As String = "eGraf"
    Dim TituloEjeX As String = ""
    Dim LectCorrecta As Boolean = False
    ''' <summary>
    ''' Number of leading date columns in each values line. Both kinds of read share it, and an
    ''' observed read replaces it.
    ''' </summary>
    Dim numColumFech As Integer = 0
    ''' <summary>
    ''' Series count from the last NUMEROSERIES read; an observed read replaces the simulated count.
    ''' </summary>
    Dim numResult As Integer
    Dim etiqDesplegables() As String
    ''' <summary>
    ''' Values file found through SERIESTABLA, or RutaArchiv when that tag is absent. Both kinds of
    ''' read set it.
    ''' </summary>
    Dim rutaArchivoValores As String
    Dim SerieTabla As Boolean = False
    Dim DT_Datos_Series As New DataTable("Desplegables")
    Dim DT_Datos_Codigos As New DataTable("Codigos")
    Dim DT_Garantias As New DataTable("Garantias")
#End Region

    '------------------------OBSERVADOS--------------------
#Region "Atributos Abcisas Obs"
    Dim Abcisas_Obs
    Dim Abcisas_Separadas_Obs(,) As String
#End Region
#Region "Atributos Obs"
    Dim etiqDesplegables_Obs() As String
    Dim rutaArchivoValores_Obs As String
    Dim SerieTabla_Obs As Boolean = False
    Dim DT_Datos_Series_Obs As New DataTable("Desplegables_Obs")
    Dim DT_Datos_CodigosObserv As New DataTable("Codigos_Obs")
    Dim DT_GarantiasObserv As New DataTable("Garantias_Obs")
#End Region
    ''' <summary>
    ''' Date range from the ANIINI, MESINI, ANIFIN and MESFIN tags, shared by both kinds of read.
    ''' LecturaValores and the -14 month list read it.
    ''' </summary>
    Dim Aniini As Integer = 0
    Dim mesini As Integer = 0
    Dim anifin As Integer = 0
    Dim mesfin As Integer = 0
    ''' <summary>
    ''' Codes saved at the end of each header read and reused when refrescar is set.
    ''' </summary>
    Dim Cod_fec_Refresh As Integer = 0
    Dim Cod_fecObs_Refresh As Integer = 0

    ' para el manejo del formato de numeros
    Dim originalculture As String
    ''' <summary>
    ''' Untyped. It holds the original decimal separator, which EscribeBD converts to '.' in
    ''' observed files.
    ''' </summary>
    Dim originalDecimalSeparator
    ''' <summary>
    ''' Original list separator. It is the delimiter of every CSV and schema.ini written here.
    ''' </summary>
    Dim originalListSeparator
    ''' <summary>
    ''' Opened by PrepararBD or CrearNuevaBD, and used by ExportarResultsToBD for its inserts.
    ''' </summary>
    Dim mBDexportar As EditorBDA

    Dim FormAvisos As Form
    Dim mAvisos As VisorAvisos


    ''' <summary>
    ''' Created on gdgescal.mdb by each EscribeBD call, and released when that call finishes.
    ''' </summary>
    Dim mcBDA As EditorBDA
End Class
