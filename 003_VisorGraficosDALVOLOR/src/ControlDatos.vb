''' <summary>
''' Loads a tagged text file that describes chart series and turns it into the tables and arrays a
''' chart viewer reads through the Dame* properties. Assigning RutaArchivResult stores the path and
''' a code, and LecturaDeArchivo then runs LecturaDetallada. That method parses the header tags
''' (title, series count, dropdown labels, date code, series names, x values, codes and date range)
''' and finally calls LecturaValores, which parses the tab-separated numeric block and builds the
''' abscissas. There are two parallel sets of fields: the plain ones belong to the main file and the
''' _Obs ones to an observed file, which is checked against the main file's date layout, so the main
''' file has to be read first. ConfigTabla turns a negative date code into a count of leading date
''' columns and an axis type. Most failures show a message box and clear LectCorrecta, and a few
''' clear it without any message.
''' </summary>
Public Class ControlDatos
    Private RutaArchiv As String = ""
    ''' <summary>
    ''' Chooses the read that LecturaDeArchivo runs: 0 reads the main file and 1 reads the observed
    ''' file. Any other value leaves every field as it was.
    ''' </summary>
    Public CodObser As Integer
    ''' <summary>
    ''' Set from the argument at the start of each LecturaDetallada. ConfigTabla reads it, so codes
    ''' -11, -12 and -15 give 0 leading date columns on a main read and 2 on an observed read. A
    ''' failed observed date comparison sets it back to False.
    ''' </summary>
    Public observados As Boolean = False
    ''' <summary>
    ''' ConfigTabla sets this for the known negative codes, and a positive main code sets it to
    ''' SerieString. Code 0 and unknown codes leave it unchanged.
    ''' </summary>
    Public TipoSerie As Charter_Grafico.TipoSeries
    ''' <summary>
    ''' Becomes True once the wrapped text parses as tags, and any failed check clears it. The
    ''' RutaArchivResult setter returns nothing, so this flag, read through LecturaCorrecta, is the
    ''' only result a read reports.
    ''' </summary>
    Private LectCorrecta As Boolean = False
    'Variables locales de saneamiento de lectura
    Private NomAcum() As String
    ''' <summary>
    ''' Tag reader. A new instance replaces it at every LecturaDetallada, and LecturaValores reads
    ''' the SERIES tag from that same instance, so LecturaValores only works after LecturaDetallada
    ''' has parsed the file.
    ''' </summary>
    Friend LectorComand As New LectorComandos
    Private TituloVentana As String = "eGraf"
    ''' <summary>
    ''' CONFIGTABLA value of the main file. A positive value is the total column count of each data
    ''' line, 0 means lines are numbered 1, 2, 3..., and negative values are date layouts decoded by
    ''' ConfigTabla. It is not reset before a read, so a file without CONFIGTABLA keeps the previous
    ''' value.
    ''' </summary>
    Public CodFecha As Integer = 0
    ''' <summary>
    ''' CONFIGTABLA value of the observed file, checked against CodFecha and numColumFech in
    ''' LecturaDetallada before the observed values are loaded.
    ''' </summary>
    Public CodFecha_Obs As Integer = 0
    Private TituloEjeX As String = ""
    ''' <summary>
    ''' Number of leading columns in each data line that hold dates or labels instead of series
    ''' values. LecturaValores skips that many columns when it fills the value matrices and uses
    ''' them to build the abscissas.
    ''' </summary>
    Private numColumFech As Integer = 0
    ''' <summary>
    ''' NUMEROSERIES of the latest read. An observed read overwrites the main file's count, and the
    ''' observed layout check relies on that.
    ''' </summary>
    Private numResult As Integer
    Private etiqDesplegables() As String
    Private rutaArchivoValores As String
    Private SerieTabla As Boolean = False
    ''' <summary>
    ''' One row per series and one column per dropdown label. Each cell holds the series' name for
    ''' that dropdown, taken from TITULOS.
    ''' </summary>
    Private DT_Datos_Series As New DataTable("Desplegables")
    ''' <summary>
    ''' Int32 columns Cod_1, Cod_2... that match the dropdown columns, with one row per main series.
    ''' The cells hold either the codes from CODELEMENTOS or the 1-based position of each distinct
    ''' name.
    ''' </summary>
    Private DT_Datos_Codigos As New DataTable("Codigos")
    ''' <summary>
    ''' Array with one entry per data line. Its elements are Double, DateTime or String depending on
    ''' the date code handled in LecturaValores.
    ''' </summary>
    Private Abcisas As Object
    ''' <summary>
    ''' Raw parts behind each abscissa, indexed (part, line). For the monthly codes, for example,
    ''' row 0 holds the month and row 1 the year.
    ''' </summary>
    Private Abcisas_Separadas(,) As String
    ''' <summary>
    ''' Series values indexed (series, line), taken from the data columns that follow the
    ''' numColumFech leading ones.
    ''' </summary>
    Public MatrixValores(,) As Double
    Private vectorvaloresX() As String
    ''' <summary>
    ''' Month labels of the form month/year covering the ANIINI to MESFIN range. They are built only
    ''' when the main code is -14, and the array starts as a single empty slot.
    ''' </summary>
    Private vectMeses(0) As String
    Private etiqDesplegables_Obs() As String
    Private rutaArchivoValores_Obs As String
    Private SerieTabla_Obs As Boolean = False
    Private DT_Datos_Series_Obs As New DataTable("Desplegables_Obs")
    Private Abcisas_Obs As Object
    Private Abcisas_Separadas_Obs(,) As String
    Public MatrixValores_Obs(,) As Double
    'Para el control del refrescar serie
    Private Aniini As Integer = 0
    ''' <summary>
    ''' Together with Aniini above, these hold the date range read from ANIINI, MESINI, ANIFIN and
    ''' MESFIN for codes -15 to -11. Main and observed reads share these fields, so whichever read
    ''' runs later sets the range.
    ''' </summary>
    Private mesini As Integer = 0
    Private anifin As Integer = 0
    Private mesfin As Integer = 0
    ''' <summary>
    ''' When True, a positive CONFIGTABLA does not open FormatoFecha. The code the previous read
    ''' saved in Cod_fec_Refresh or Cod_fecObs_Refresh is used instead.
    ''' </summary>
    Public refrescar As Boolean = False
    ''' <summary>
    ''' Codes saved after each read's CONFIGTABLA step, including any change the FormatoFecha dialog
    ''' made to CodFecha or CodFecha_Obs, so they can be reused when refrescar is set.
    ''' </summary>
    Private Cod_fec_Refresh As Integer = 0
    Private Cod_fecObs_Refresh As Integer = 0

    ''' <summary>
    ''' Treats the main and observed series as one list. An index below the main row count returns
    ''' that main series, and a higher index returns the observed row at the index minus that count,
    ''' so with 3 main series index 4 gives observed row 1. Each Double is converted to String as it
    ''' is copied, and MatrixValores must already be filled before any call.
    ''' </summary>
    Default Public ReadOnly Property DameSerie(ByVal ind As Integer) As String()
        Get
            If MatrixValores.GetLength(0) >= ind + 1 Then
                Dim Valor_serie(MatrixValores.GetLength(1) - 1) As String
                For Contador As Integer = 0 To Valor_serie.Length - 1
                    Valor_serie(Contador) = MatrixValores(ind, Contador)
                Next
                Return Valor_serie
            Else
                Dim Valor_serie(MatrixValores_Obs.GetLength(1) - 1) As String
                For Contador As Integer = 0 To Valor_serie.Length - 1
                    Valor_serie(Contador) = MatrixValores_Obs(ind - MatrixValores.GetLength(0), Contador)
                Next
                Return Valor_serie
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the main or observed abscissa array using the same index rule as DameSerie. The
    ''' result is untyped because Abcisas holds Double, DateTime or String values depending on the
    ''' date code.
    ''' </summary>
    Public ReadOnly Property DameLeyendaX(ByVal ind As Integer)
        Get
            If MatrixValores.GetLength(0) >= ind + 1 Then
                Return Abcisas
            Else
                Return Abcisas_Obs
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same index rule as DameSerie and returns the per-part abscissa strings instead of
    ''' the combined values.
    ''' </summary>
    Public ReadOnly Property DameLeySeparX(ByVal ind As Integer) As String(,)
        Get
            If MatrixValores.GetLength(0) >= ind + 1 Then
                Return Abcisas_Separadas
            Else
                Return Abcisas_Separadas_Obs
            End If
        End Get
    End Property
    ''' <summary>
    ''' Headings of the leading columns: Mes and Año for the monthly codes, and names taken from
    ''' TITULOS for the others.
    ''' </summary>
    Public ReadOnly Property DameTitulosAcumula() As String()
        Get
            Return NomAcum
        End Get
    End Property
    Public ReadOnly Property DameTituloVentana() As String
        Get
            Return TituloVentana
        End Get
    End Property
    Public ReadOnly Property DameTituloEjeX() As String
        Get
            Return TituloEjeX
        End Get
    End Property
    Public ReadOnly Property DameEtiquetasDespleg() As String()
        Get
            Return etiqDesplegables
        End Get
    End Property
    Public ReadOnly Property DameContenidoDespleg() As DataTable
        Get
            Return DT_Datos_Series
        End Get
    End Property
    Public ReadOnly Property DameContenidoCodigos() As DataTable
        Get
            Return DT_Datos_Codigos
        End Get
    End Property
    Public ReadOnly Property DameEtiquetasDespleg_Obs() As String()
        Get
            Return etiqDesplegables_Obs
        End Get
    End Property
    Public ReadOnly Property DameContenidoDespleg_obs() As DataTable
        Get
            Return DT_Datos_Series_Obs
        End Get
    End Property
    Public ReadOnly Property DameVectorValoresX() As String()
        Get
            Return vectorvaloresX
        End Get
    End Property
    Public ReadOnly Property DameVectorMeses() As String()
        Get
            Return vectMeses
        End Get
    End Property
    Public ReadOnly Property LecturaCorrecta() As Boolean
        Get
            Return LectCorrecta
        End Get
    End Property
    ''' <summary>
    ''' Assigning this property starts a full read. The argument becomes CodObser (0 for main, 1 for
    ''' observed) and the assigned value is the file path, as in RutaArchivResult(0) = path.
    ''' </summary>
    Public WriteOnly Property RutaArchivResult(ByVal Cod As Integer) As String
        Set(ByVal value As String)
            RutaArchiv = value
            CodObser = Cod
            Call LecturaDeArchivo()
        End Set
    End Property
    ''' <summary>
    ''' Calls LecturaDetallada with the observed flag. Codes other than 0 and 1 make the assignment
    ''' do nothing.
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
    ''' Parses the header tags in a fixed order, and each step relies on values set by earlier ones.
    ''' NUMEROSERIES gives numResult, CONFIGTITULOS gives the dropdown count that TITULOS and
    ''' CODELEMENTOS use, and CONFIGTABLA gives numColumFech, which TITULOS and LecturaValores use.
    ''' On success it ends by calling LecturaValores. Any failure clears LectCorrecta and returns
    ''' before the values are read.
    ''' </summary>
    Public Sub LecturaDetallada(ByVal observed As Boolean)
        observados = observed
        'inicializo variables
        LectorComand = New LectorComandos
        ' A main read clears its own tables and labels and the observed ones as well. An observed
        ' read clears only the observed tables and labels, so the main ones remain available for
        ' the comparison.
        If Not observed Then
            DT_Datos_Series = New DataTable
            DT_Datos_Codigos = New DataTable
            etiqDesplegables = Nothing
            SerieTabla = False
            TituloVentana = ""
            TituloEjeX = ""
            DT_Datos_Series_Obs = New DataTable
            etiqDesplegables_Obs = Nothing
            SerieTabla_Obs = False
        Else
            DT_Datos_Series_Obs = New DataTable
            etiqDesplegables_Obs = Nothing
            SerieTabla_Obs = False
        End If
        'inicializo variables locales
        Dim Contenido As String = My.Computer.FileSystem.ReadAllText(RutaArchiv, System.Text.Encoding.Default)
        ' The file content is wrapped in an eGraf element before parsing, so all of the file's
        ' tags sit inside one enclosing tag.
        Contenido = "<eGraf>" & vbCrLf & Contenido & vbCrLf & "</eGraf>"
        ' If the tag reader rejects the text, nothing else is parsed and only the generic message
        ' at the end of this method is shown.
        If LectorComand.Lee(Contenido) Then
            Dim Auxiliar As String = ""
            Dim Confirmacion(2) As Boolean
            Dim LineasEtiqueta() As String
            Dim Auxiliar2() As String
            Dim TituloDetectado As Boolean
            'Ahora comprobamos que las etiquetas obligatorias estén.
            'Estas son NUMEROSERIES y se pide el formato de fecha.
            Dim NumDespleg As Integer = 1
            ' Set True here and cleared by the first failing check, either below or in
            ' LecturaValores.
            LectCorrecta = True
            'Procedo a leer el valor indicado en NUMEROSERIES
            If Not observed Then
                ' Window title from CONTENIDO, read only on main reads. A missing or empty tag
                ' gives eGraf. Otherwise the first line that contains a double quote supplies the
                ' text between its first pair of quotes, so Titulo "Caudales" gives Caudales. With
                ' no quotes, a single-line value is used whole and a multi-line value is kept as
                ' it is, before line breaks and edge spaces are removed.
                TituloVentana = LectorComand.DameValor("CONTENIDO", 0)
                If TituloVentana = "" Or TituloVentana = "False" Then
                    TituloVentana = "eGraf"
                Else
                    TituloDetectado = False
                    LineasEtiqueta = TituloVentana.Split(vbCr)
                    For Bucle As Integer = 0 To LineasEtiqueta.Length - 1
                        Auxiliar2 = Split(LineasEtiqueta(Bucle), Chr(34))
                        If Auxiliar2.Length > 1 Then
                            TituloVentana = Auxiliar2(1)
                            TituloDetectado = True
                            Exit For
                        End If
                    Next
                    If Not TituloDetectado Then
                        ' el archivo satisface las condiciones del segundo ejemplo
                        If LineasEtiqueta.Length = 1 Then
                            TituloVentana = LineasEtiqueta(0)
                        End If
                    End If
                End If
                TituloVentana = TituloVentana.Replace(vbCrLf, "")
                TituloVentana = TituloVentana.Trim(" ")
            End If
            ' NUMEROSERIES is required. If the tag is absent (the reader returns the text False),
            ' empty, not an integer or zero, the read ends with a message.
            Auxiliar = LectorComand.DameValor("NUMEROSERIES", 0)
            If Auxiliar <> "False" Then
                'entonces NUMEROSERIES existe. Miramos que haya valor numérico
                If Auxiliar <> "" Then
                    'botón de emergencia para cuando en la etiqueta NUMEROSERIES hay ""
                    Try
                        'BUSQUEDA NUMEROSERIES
                        'Intentado esto vemos que es numérico
                        'y es ahora cuando habríaq que buscar el formato de fecha
                        numResult = Convert.ToInt32(Auxiliar)
                        If numResult = 0 Then
                            MsgBox("No hay ninguna serie a representar.", MsgBoxStyle.Information, My.Resources.Atencion)
                            LectCorrecta = False
                            Exit Sub
                        End If
                        Confirmacion(0) = True
                    Catch ex As Exception
                        MsgBox("Ha habido un error en la lectura de la etiquieta NUMEROSERIES", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                Else
                    MsgBox("Ha habido un error en la lectura de la etiquieta NUMEROSERIES", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            Else
                MsgBox("La etiqueta NUMEROSERIES es obligatoria", MsgBoxStyle.Critical, My.Resources.Atencion)
                LectCorrecta = False
                Exit Sub
            End If
            'BUSQUEDA CONFIGTITULOS
            Auxiliar = LectorComand.DameValor("CONFIGTITULOS", 0)
            If Auxiliar <> "False" Then
                'Procedo a quitar las comillas 
                Auxiliar = Auxiliar.Replace(Chr(34), "")
                LineasEtiqueta = Split(Auxiliar, vbCrLf)
                Try
                    ' Quotes are removed and the value is split on CR-LF. The count is expected in
                    ' the second piece and the names in the pieces after it. The check below needs
                    ' the count plus three pieces, so a value that splits into empty, 2, Cuenca,
                    ' Zona, empty has five pieces and passes for 2 dropdowns.
                    NumDespleg = Convert.ToInt32(LineasEtiqueta(1))
                Catch ex As Exception
                    MsgBox("Ha habido un error en la lectura del 'número de desplegables' de la etiquieta CONFIGTITULOS", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End Try
                If LineasEtiqueta.Length - 3 < NumDespleg Then
                    MsgBox("Hay menos nombres para los desplegables en la etiqueta CONFIGTITULOS de los que se indica en la misma.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End If
                If Not observed Then
                    'Tomamos los valores de los Títulos de los desplegables
                    'Ya hemos visto cuantos desplegables hay. Ahora tomamos los nombres de los desplegables
                    ReDim etiqDesplegables(NumDespleg - 1)
                    Try
                        For Bucle As Integer = 0 To NumDespleg - 1
                            etiqDesplegables(Bucle) = LineasEtiqueta(Bucle + 2)
                        Next
                    Catch ex As Exception
                        MsgBox("Ha habido un error en la lectura de la etiquieta CONFIGTITULOS. Cod 1001.", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                Else
                    'Entonces es observed
                    'Tomamos los valores de los Títulos de los desplegables de la serie observed
                    'Ya hemos visto cuantos desplegables hay. Ahora tomamos los nombres de los desplegables
                    ReDim etiqDesplegables_Obs(NumDespleg - 1)
                    Try
                        For Bucle As Integer = 0 To NumDespleg - 1
                            etiqDesplegables_Obs(Bucle) = LineasEtiqueta(Bucle + 2)
                        Next
                    Catch ex As Exception
                        MsgBox("Ha habido un error en la lectura de la etiquieta CONFIGTITULOS. Cod 1002.", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                End If
            Else
                ' Without CONFIGTITULOS there is a single dropdown labelled Series, and NumDespleg
                ' keeps its initial value of 1.
                If Not observed Then
                    ReDim etiqDesplegables(0)
                    etiqDesplegables(0) = "Series"
                Else
                    ReDim etiqDesplegables_Obs(0)
                    etiqDesplegables_Obs(0) = "Series"
                End If
            End If
            'Vamos a crear las columnas
            For Bucle As Integer = 0 To NumDespleg - 1
                If Not observed Then
                    ' Each label becomes a column name. DataColumnCollection.Add rejects a
                    ' repeated name with an exception that no Try here catches.
                    Dim Columna As New DataColumn(etiqDesplegables(Bucle).ToString)
                    DT_Datos_Series.Columns.Add(Columna)
                Else
                    Dim Columna_Obs As New DataColumn(etiqDesplegables_Obs(Bucle).ToString)
                    DT_Datos_Series_Obs.Columns.Add(Columna_Obs)
                End If
            Next
            'BUSQUEDA CONFIGTABLA
            Auxiliar = LectorComand.DameValor("CONFIGTABLA", 0)
            ' An absent CONFIGTABLA skips this block and keeps the stored codes. An empty one ends
            ' the read, and a value that is not a number goes to the Catch.
            If Auxiliar <> "False" Then
                'entonces CONFIGTABLA existe. Miramos que haya valor numérico
                If Auxiliar <> "" Then
                    'Intentado esto vemos que es numérico
                    'y es ahora cuando habríaq que buscar el formato de fecha
                    Try
                        If Not observed Then
                            ' The value is parsed as a Double and rounded into the Integer field.
                            ' For a positive code outside a refresh, the FormatoFecha dialog is
                            ' shown modally before the read continues.
                            CodFecha = Convert.ToDouble(Auxiliar)
                            Confirmacion(1) = True
                            If CodFecha > 0 Then
                                If Not refrescar Then
                                    FormatoFecha.ShowDialog()
                                Else
                                    ' On a refresh the dialog is skipped and the code saved by the
                                    ' previous read replaces the file's value.
                                    CodFecha = Cod_fec_Refresh
                                End If
                            End If
                        Else
                            'Se trata de ControlObservado
                            CodFecha_Obs = Convert.ToDouble(Auxiliar)
                            Confirmacion(1) = True
                            ' An observed file is accepted only if its layout matches the main
                            ' file. With a negative main code, the observed code must also be zero
                            ' or negative, and ConfigTabla must give the same column count for
                            ' both codes. With a main code of zero or more, the observed code
                            ' minus the observed series count must equal the main numColumFech:
                            ' main code 5 with 3 series leaves 2 leading columns, so an observed
                            ' file with 4 series needs code 6.
                            If CodFecha < 0 Then
                                If CodFecha_Obs > 0 Then
                                    If Not refrescar Then
                                        FormatoFecha.ShowDialog()
                                    Else
                                        CodFecha_Obs = Cod_fecObs_Refresh
                                    End If
                                End If
                                If Not 0 < CodFecha_Obs Then
                                    If Not ConfigTabla(CodFecha_Obs) = ConfigTabla(CodFecha) Then
                                        'está pidiendo el mismo formato de fecha que el de la serie no observada:problema
                                        MsgBox("El formato de fecha de las series observadas no coincide con las actuales.", MsgBoxStyle.Critical, My.Resources.Atencion)
                                        observados = False
                                        ' The comparison calls above ran with observados True and
                                        ' may have changed TipoSerie and TituloEjeX. With
                                        ' observados now False, this call restores the main file's
                                        ' values.
                                        ConfigTabla(CodFecha)
                                        LectCorrecta = False
                                        Exit Sub
                                    Else
                                        ' observados stays set for this call, so codes -11, -12
                                        ' and -15 count the observed file's 2 date columns.
                                        numColumFech = ConfigTabla(CodFecha_Obs)
                                        observados = True
                                    End If
                                Else
                                    'está pidiento el mismo formato de fecha que el de la serie no observada
                                    'cosa que ha de ocurrir a través de SERIESTABLA
                                    MsgBox("El formato de fecha de las series observadas no coincide con las actuales.", MsgBoxStyle.Critical, My.Resources.Atencion)
                                    LectCorrecta = False
                                    Exit Sub
                                End If
                            Else
                                'entonces en SERIES no se está pidiendo
                                'directamente el mismo formato de fecha o se está llamando desde SERIESTABLA
                                If Not numColumFech = CodFecha_Obs - numResult Then
                                    MsgBox("El formato de fecha de las series observadas no coincide con las actuales.", MsgBoxStyle.Critical, My.Resources.Atencion)
                                    LectCorrecta = False
                                    Exit Sub
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox("Ha habido un error en la lectura de la etiquieta CONFIGTABLA", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    End Try
                Else
                    MsgBox("La etiqueta CONFIGTABLA es obligatoria", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            End If
            ' Both codes are saved even if later checks fail, so a refresh after a failed read
            ' still reuses them.
            Cod_fec_Refresh = CodFecha
            Cod_fecObs_Refresh = CodFecha_Obs
            If Not observed Then
                ' For the main file a positive code is the total column count, so the leading
                ' label columns are that code minus the series count: code 5 with 3 series gives
                ' 2. Zero and negative codes go through ConfigTabla. Unknown codes such as -9, or
                ' a positive code smaller than the series count, produce a negative count that is
                ' rejected below.
                If CodFecha > 0 Then
                    'tengo que crear un número de columnas 
                    '(Desplegables mas Abcisas)
                    numColumFech = CodFecha - numResult
                    'que es igual que el numero de despleg
                    TipoSerie = Charter_Grafico.TipoSeries.SerieString
                Else
                    numColumFech = ConfigTabla(CodFecha)
                End If
                If numColumFech < 0 Then
                    MsgBox("El código de la etiqueta CONFIGTABLA no se reconoce. Consulte el manual.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            End If
            ' Cargamos los datos de la etiqueta TITULOS
            Auxiliar = LectorComand.DameValor("TITULOS", 0)
            Try
                Dim matrizvalores(,) As String
                If Auxiliar <> "False" Then
                    LineasEtiqueta = Split(Auxiliar, vbCrLf)
                    ReDim matrizvalores(NumDespleg - 1, numResult - 1)
                    Auxiliar = LineasEtiqueta(1)
                    Auxiliar = Auxiliar.Trim(" ")
                    Auxiliar = Auxiliar.Trim(ChrW(9))
                    Auxiliar2 = Split(Auxiliar, Chr(34))
                    ' The first line must hold the leading column headings plus exactly numResult
                    ' series names. For example, 4 quoted names split into 9 pieces, 9/2 - 0.5 =
                    ' 4, and with numColumFech 2 that allows 2 series. Later lines are not
                    ' counted: one with too many names overflows matrizvalores and goes to the
                    ' Catch, and one with too few leaves empty cells.
                    If numResult <> (Auxiliar2.Length / 2) - 0.5 - numColumFech Then
                        MsgBox("El número de nombres que aparecen en la etiqueta títulos <TITULOS> no coincide con el número de series.", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    Else
                        For bucle As Integer = 1 To NumDespleg
                            Auxiliar = LineasEtiqueta(bucle)
                            Auxiliar = Auxiliar.Trim(" ")
                            Auxiliar = Auxiliar.Trim(ChrW(9))
                            Auxiliar2 = Split(Auxiliar, Chr(34))
                            ' Skips the leading headings and copies the series names. Row bucle-1
                            ' of matrizvalores is the dropdown and the column is the series.
                            For Bucle2 As Double = numColumFech To (Auxiliar2.Length / 2) - 1.5
                                matrizvalores(bucle - 1, Bucle2 - numColumFech) = Auxiliar2(2 * Bucle2 + 1)
                            Next
                        Next
                        If Not observed Then
                            ' Sets the NomAcum headings: Mes and Año for the monthly codes,
                            ' nothing new for -13 (the previous read's headings stay), and the
                            ' first numColumFech quoted names for any other code.
                            Select Case CodFecha
                                Case -15, -12, -11
                                    'tomamos nombres de los meses
                                    ReDim NomAcum(1)
                                    NomAcum(0) = "Mes"
                                    NomAcum(1) = "Año"
                                Case -13
                                Case -14
                                    ReDim NomAcum(1)
                                    NomAcum(0) = "Mes"
                                    NomAcum(1) = "Año"
                                Case Else
                                    'tengo que crear un número de columnas (Desplegables mas Abcisas)
                                    'y me lo tomo de la etiqueta títulos
                                    ReDim NomAcum(numColumFech - 1)
                                    For Bucle As Integer = 0 To numColumFech - 1
                                        NomAcum(Bucle) = Auxiliar2(2 * Bucle + 1)
                                    Next
                            End Select
                            'Vamos a crear las filas
                            For Row As Integer = 0 To numResult - 1
                                ' Transposes matrizvalores so that each series becomes a row and
                                ' each dropdown a column of the table.
                                DT_Datos_Series.Rows.Add()
                                'Rellenamos las filas 
                                For col As Integer = 0 To NumDespleg - 1
                                    DT_Datos_Series.Rows.Item(Row).Item(col) = matrizvalores(col, Row)
                                Next
                            Next
                        Else
                            'si es observed
                            'Vamos a crear las filas
                            For Row As Integer = 0 To numResult - 1
                                DT_Datos_Series_Obs.Rows.Add()
                                'Rellenamos las filas 
                                For col As Integer = 0 To NumDespleg - 1
                                    DT_Datos_Series_Obs.Rows.Item(Row).Item(col) = matrizvalores(col, Row)
                                Next
                            Next
                        End If
                        Confirmacion(2) = True
                    End If
                Else
                    MsgBox("La etiqueta TITULOS es obligatoria", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Ha ocurrido un error en la lectura de la etiqueta <TITULOS>.", MsgBoxStyle.Critical, My.Resources.Atencion)
                LectCorrecta = False
                Exit Sub
            End Try
            'A partir de aquí viene el tema de la etiqueta se cargan los valores
            'Ambién hay que cargar la información de las etiquetas de
            '   CODELEMENTOS, ANIINI,MESINI,ANIFIN,MESFIN, VALORESX
            'Y por SERIESTABLA decidiremos si cargarnos estos valores o si los sacamos de un archivo externo
            Auxiliar = LectorComand.DameValor("VALORESX", 0)
            ' VALORESX is optional except for code -14. When present it is cleaned and split on
            ' tabs into vectorvaloresX. When absent, vectorvaloresX keeps whatever an earlier read
            ' left in it.
            If Auxiliar <> "False" And Auxiliar <> "" Then
                Auxiliar = Auxiliar.TrimEnd(vbLf)
                Auxiliar = Auxiliar.Trim(vbCr)
                Auxiliar = Auxiliar.Trim(vbLf)
                Auxiliar = Auxiliar.Replace(" ", "")
                ' The text loses all spaces and every ".000", then &lt; and &gt; are decoded, so
                ' "1.000<TAB>2.000" becomes "1" and "2".
                Auxiliar = Auxiliar.Replace(".000", "")
                Auxiliar = Auxiliar.Replace("&lt;", "<")
                Auxiliar = Auxiliar.Replace("&gt;", ">")
                vectorvaloresX = Split(Auxiliar, Chr(9))
            Else
                If CodFecha = -14 Then
                    MsgBox("Ha ocurrido un error en la lectura de la etiqueta <VALORESX>.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                End If
            End If
            Auxiliar = LectorComand.DameValor("SERIESTABLA", 0)
            ' Without SERIESTABLA the numbers are read from the SERIES tag of this same file.
            If Auxiliar = "False" Then
                rutaArchivoValores = RutaArchiv
                SerieTabla = False
            Else
                ' A quoted SERIESTABLA value gives the path between the first pair of quotes. An
                ' unquoted value is taken whole after CR and LF are trimmed from its ends.
                Dim RutasTabla() As String = Auxiliar.Split(Chr(34))
                Dim indiceRutaTabla As Integer = 0
                If RutasTabla.Length > 1 Then
                    indiceRutaTabla = 1
                Else
                    indiceRutaTabla = 0
                    RutasTabla(0) = RutasTabla(0).Trim(vbCr)
                    RutasTabla(0) = RutasTabla(0).Trim(vbLf)
                End If
                ' A path that exists as written is used directly. Otherwise it is treated as
                ' relative to the folder of the header file, so datos\a.txt with SERIESTABLA b.txt
                ' looks for datos\b.txt. A header path without a backslash leaves the name
                ' unchanged.
                If System.IO.File.Exists(RutasTabla(indiceRutaTabla)) Then
                    rutaArchivoValores = RutasTabla(indiceRutaTabla)
                Else
                    rutaArchivoValores = Left(RutaArchiv, InStrRev(RutaArchiv, "\")) & RutasTabla(indiceRutaTabla)
                    If Not System.IO.File.Exists(rutaArchivoValores) Then
                        MsgBox("No se encuentra el archivo especificado en SERIESTABLA.", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    End If
                End If
                ' This flag is also set on observed reads, and LecturaValores reads only this flag
                ' when choosing where the numbers come from.
                SerieTabla = True
            End If
            ' Codes are built only for the main file. The observed file gets no code table.
            If Not observed Then
                'Bloque de codigos
                Auxiliar = LectorComand.DameValor("CODELEMENTOS", 0)
                Dim Codigos() As String
                ' CODELEMENTOS is split on CR only. The expected shape is one leading piece, one
                ' piece per dropdown and one trailing piece, which is why the check uses Length -
                ' 2. Code -14 also accepts exactly 5 pieces. For other codes a mismatch only shows
                ' a warning and falls back to generated codes.
                If Auxiliar <> "False" And Auxiliar <> "" Then
                    Auxiliar = Auxiliar.Replace(" ", "")
                    Codigos = Auxiliar.Split(vbCr)
                    'Ha sido leída la etiqueta CODELEMENTOS. Hay que comprobar que contiene tantos datos como líneas de etiquetas 
                    'Al principio hay un salto que hay que saltarse.
                    If Codigos.Length - 2 <> NumDespleg Then
                        If CodFecha = -14 Then
                            If Not Codigos.Length = 5 Then
                                MsgBox("Faltan líneas de códigos en la etiqueta <CODELEMENTOS>.", MsgBoxStyle.Critical, My.Resources.Atencion)
                                LectCorrecta = False
                                Exit Sub
                            End If
                        Else
                            'si hay más que mostramos mensaje y continúa
                            MsgBox("No coinciden las líneas de códigos de <CODELEMENTOS> con el número de títulos (desplegables). No se utilizarán estos códigos.")
                            Codigos = Nothing
                        End If
                    End If
                Else
                    ' An absent or empty CODELEMENTOS leaves Codigos as Nothing, so codes are
                    ' generated below. Code -14 is the exception and requires the tag.
                    Select Case CodFecha
                        Case -14
                            'Aquí espero que haya datos
                            MsgBox("Ha ocurrido un error en la lectura de la etiqueta <CODELEMENTOS>.", MsgBoxStyle.Critical, My.Resources.Atencion)
                            LectCorrecta = False
                            Exit Sub
                    End Select
                End If
                'Colocamos las columnas en el ctable
                For Col As Integer = 1 To NumDespleg
                    Dim Columna As New DataColumn("Cod_" & Col, System.Type.GetType("System.Int32"))
                    DT_Datos_Codigos.Columns.Add(Columna)
                Next
                'Rellenamos las columnas 
                For col As Integer = 1 To NumDespleg
                    ' Given codes: line col holds one tab-separated code per series, in TITULOS
                    ' order. Rows of DT_Datos_Codigos are added only while the first column is
                    ' filled, and later columns fill those same rows.
                    If Not Codigos Is Nothing Then
                        Dim CodAux() As String = Split(Codigos(col), Chr(9))
                        For i As Integer = 0 To DT_Datos_Series.Rows.Count - 1
                            If col = 1 Then DT_Datos_Codigos.Rows.Add() 'Añado una fila en la tabla de códigos
                            ' The columns are Int32, so each tab-separated code is converted on
                            ' assignment, one per series row in TITULOS order; a row past the
                            ' line's last code keeps no code.
                            If i < CodAux.Length Then DT_Datos_Codigos.Rows.Item(i).Item(col - 1) = CodAux(i)
                        Next
                    Else
                        'si no hay ningún valor de código
                        'debe de realizar una etiqueta por cada uno 
                        'de los valores que haya en la etiqueta Series
                        'y esto sucede porque siempre la simulación en csv saldrán códigos
                        'bloque que ha de asegurar que hay una igualdad
                        'Set de valores para la cabecera
                        Dim vistaCodigos As DataView = _
                            DT_Datos_Series.Select().CopyToDataTable().DefaultView
                        ' Generated codes: the distinct names in this dropdown column, in table
                        ' order, are numbered from 1, and each series gets the number of its name.
                        ' Names A, B, A give codes 1, 2, 1.
                        Dim tablaCodigos As DataTable = _
                            vistaCodigos.ToTable(True, Me.DT_Datos_Series.Columns.Item(col - 1).ColumnName)
                        'Ahora 
                        'realizar un select para detectar 
                        'las diferentes pantallas que habría que generar
                        'y añadir referencia a ellos en la codificacion.
                        For i As Integer = 0 To DT_Datos_Series.Rows.Count - 1
                            If col = 1 Then DT_Datos_Codigos.Rows.Add() 'Añado una fila en la tabla de códigos
                            For coincidencia_all As Integer = 0 To tablaCodigos.Rows.Count - 1
                                If DT_Datos_Series.Rows(i).Item(col - 1) = _
                                    tablaCodigos.Rows(coincidencia_all).Item(0) Then
                                    DT_Datos_Codigos.Rows.Item(i).Item(col - 1) = coincidencia_all + 1
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                Next
            End If
            'como en el caso del archivo de códigos, 
            'aquí hay que diferenciar entre los que piden 
            'las fechas concretas mediante código y los que
            'las piden en la etiqueta concreta.
            Dim Tema As Integer = 0
            If Not observed Then
                Tema = CodFecha
            Else
                Tema = CodFecha_Obs
            End If
            ' Codes -15 to -11 need all four tags ANIINI, MESINI, ANIFIN and MESFIN. A missing or
            ' empty one jumps to EtiqEmerg. A non-integer value throws from Convert.ToInt32, and
            ' this method does not catch it.
            If -16 < Tema And Tema < -10 Then
                'Ahora busco el ANIINI
                Auxiliar = LectorComand.DameValor("ANIINI", 0)
                If Auxiliar <> "False" And Auxiliar <> "" Then
                    Aniini = Convert.ToInt32(Auxiliar)
                Else : GoTo EtiqEmerg
                End If
                Auxiliar = LectorComand.DameValor("MESINI", 0)
                If Auxiliar <> "False" And Auxiliar <> "" Then
                    mesini = Convert.ToInt32(Auxiliar)
                Else : GoTo EtiqEmerg
                End If
                Auxiliar = LectorComand.DameValor("ANIFIN", 0)
                If Auxiliar <> "False" And Auxiliar <> "" Then
                    anifin = Convert.ToInt32(Auxiliar)
                Else : GoTo EtiqEmerg
                End If
                Auxiliar = LectorComand.DameValor("MESFIN", 0)
                If Auxiliar <> "False" And Auxiliar <> "" Then
                    mesfin = Convert.ToInt32(Auxiliar)
                Else : GoTo EtiqEmerg
                End If
                ' Skips the error block when all four tags were read.
                GoTo salir
EtiqEmerg:
                MsgBox("Falta información relativa a la Fecha.", MsgBoxStyle.Critical, My.Resources.Atencion)
                LectCorrecta = False
                Exit Sub
salir:
            End If
            ' For main code -14, vectMeses lists every month from MESINI/ANIINI to MESFIN/ANIFIN
            ' inclusive as month/year, wrapping the month from 12 to 1 and raising the year. A
            ' start of 11 in year A and an end of 2 in year A+1 give 11/A, 12/A, 1/A+1, 2/A+1. The
            ' first month is always added, even when the start is after the end.
            If CodFecha = -14 Then
                Dim Para_ANIINI As Integer = Aniini
                Dim Para_MESINI As Integer = mesini
                ReDim vectMeses(0)
                vectMeses(0) = Para_MESINI & "/" & Para_ANIINI
                Para_MESINI += 1
                If Para_MESINI > 12 Then
                    Para_MESINI = 1
                    Para_ANIINI += 1
                End If
                ' Stops once the month passes MESFIN in the final year or the year passes ANIFIN.
                ' In this condition And binds tighter than Or.
                Do Until Para_ANIINI = anifin And Para_MESINI > mesfin Or Para_ANIINI > anifin
                    ReDim Preserve vectMeses(vectMeses.Length)
                    vectMeses(vectMeses.Length - 1) = Para_MESINI & "/" & Para_ANIINI
                    Para_MESINI += 1
                    If Para_MESINI > 12 Then
                        Para_MESINI = 1
                        Para_ANIINI += 1
                    End If
                Loop
            End If
            ' Reached only when every header check has passed. The numeric block is read with the
            ' same observed flag.
            LecturaValores(observed)
        Else
            'No se ha leido correctamente el contenido
            MsgBox("No se ha podido leer el archivo. Puede que haya algún error en las etiquetas.", MsgBoxStyle.Critical, My.Resources.Atencion)
            LectCorrecta = False
        End If
    End Sub
    ''' <summary>
    ''' Reads the tab-separated numeric block from the SERIES tag or the SERIESTABLA file: one line
    ''' per x position and one field per column. It fills MatrixValores or MatrixValores_Obs, then
    ''' builds the abscissas for this read's date code. It depends on numColumFech, numResult,
    ''' SerieTabla, the date-range fields and LectorComand as LecturaDetallada left them.
    ''' </summary>
    Public Sub LecturaValores(ByVal observad As Boolean)
        'Para cargar los datos concretos de las series
        'aquí se debe de transcribir todo el cotenido de la etiqueta
        Dim ArchivoAuxiliar As String = ""
        If SerieTabla = False Then
            'Si no está en el SERIESTABLA alguna referencia
            'a archivos que hay que leer
            Try
                ArchivoAuxiliar = LectorComand.DameValor("SERIES", 0)
                ' Removes two characters from each end of the tag body, which are the line breaks
                ' around it. A body shorter than four characters throws and is reported as a
                ' SERIES error.
                ArchivoAuxiliar = ArchivoAuxiliar.Remove(0, 2)
                Dim numCaract As Integer = ArchivoAuxiliar.Length
                ArchivoAuxiliar = ArchivoAuxiliar.Remove(numCaract - 2, 2)
            Catch ex As Exception
                MsgBox("Ha habido un error en la lectura de la etiquieta SERIES", MsgBoxStyle.Critical, My.Resources.Atencion)
                LectCorrecta = False
                Exit Sub
            End Try
        Else
            If System.IO.File.Exists(rutaArchivoValores) Then
                ArchivoAuxiliar = My.Computer.FileSystem.ReadAllText(rutaArchivoValores, System.Text.Encoding.Default)
            Else
                MsgBox("No se encuentra el archivo " & rutaArchivoValores & ".", MsgBoxStyle.Critical, My.Resources.Atencion)
                LectCorrecta = False
                Exit Sub
            End If
        End If
        ' Lines are split on CR-LF only, so a block with bare LF line endings becomes a single
        ' line.
        Dim LineasSerie() As String = Split(ArchivoAuxiliar, vbCrLf)

        ' Only one trailing empty line is dropped. Any further blank lines remain and later end
        ' the read through the single-field check.
        If LineasSerie(LineasSerie.Length - 1) = "" Then
            ReDim Preserve LineasSerie(LineasSerie.Length - 2)
        End If
        Dim Linea As String
        Dim Auxiliar() As String
        Dim MatrizCompleta(,) As Double
        Try
            'El primer elemnto se rvá a borrar con los tabuladores
            'o espacios al final
            For Bucle As Integer = 0 To LineasSerie.Length - 1
                ' Trailing tabs are trimmed first and then spaces. A line that ends in a tab
                ' followed by a space keeps that tab here, so the first line's column count can
                ' include an empty field. The second TrimEnd in the fill loop removes that tab.
                Linea = LineasSerie(Bucle)
                Linea = Linea.TrimEnd(ChrW(9))
                Linea = Linea.TrimEnd(" ")
                LineasSerie(Bucle) = Linea
            Next
            'Tomamos la primera línea para definir el número de columnas
            Auxiliar = Split(LineasSerie(0), Chr(9))
            'y aquí n teníamos que hacer la comprobación entre eltamaña de las columnas y los códigos que hay
            'y comprobar que las fechas que se piden concuerdan con las que se las están dando al sistema
            If Not Auxiliar.Length >= numColumFech + numResult Then
                MsgBox("El número de columnas con resultados es inferior al número de series que se ha indicado en NUMEROSERIES.", MsgBoxStyle.Critical, My.Resources.Atencion)
                LectCorrecta = False
                Exit Sub
            Else
                If Auxiliar.Length = 1 Then
                    If Not CodFecha = 0 Then
                        LectCorrecta = False
                        Exit Sub
                    End If
                End If
            End If

            ' MatrizCompleta is sized from the first line. A later line with more fields overflows
            ' it and goes to the Catch, and one with fewer fields leaves zeros. Each field is
            ' converted from String to Double on assignment, so a non-numeric field also goes to
            ' the Catch.
            ReDim MatrizCompleta(Auxiliar.Length - 1, LineasSerie.Length - 1)
            For Buc1 As Integer = 0 To LineasSerie.Length - 1
                LineasSerie(Buc1) = LineasSerie(Buc1).TrimEnd(ChrW(9))
                Auxiliar = Nothing
                Auxiliar = Split(LineasSerie(Buc1), Chr(9))
                If Auxiliar.Length = 1 Then
                    LectCorrecta = False
                    Exit Sub
                End If
                For Buc2 As Integer = 0 To Auxiliar.Length - 1
                    MatrizCompleta(Buc2, Buc1) = Auxiliar(Buc2)
                Next
            Next
            If Not observad Then
                ' Auxiliar now holds the fields of the last line, so the series count of the value
                ' matrix comes from that line. With numColumFech 2 and 5 fields there are 3
                ' series, each with one value per data line.
                ReDim MatrixValores(Auxiliar.Length - numColumFech - 1, LineasSerie.Length - 1)
                For Buc1 As Integer = 0 To LineasSerie.Length - 1
                    For Buc2 As Integer = 0 To Auxiliar.Length - numColumFech - 1
                        'el array siempre es de serie y por tanto no tiene en cuenta el numero de columnas de codigo (numcolumFech)
                        MatrixValores(Buc2, Buc1) = MatrizCompleta(Buc2 + numColumFech, Buc1)
                    Next
                Next
            Else
                ReDim MatrixValores_Obs(Auxiliar.Length - numColumFech - 1, LineasSerie.Length - 1)
                For Buc1 As Integer = 0 To LineasSerie.Length - 1
                    For Buc2 As Integer = 0 To Auxiliar.Length - numColumFech - 1
                        MatrixValores_Obs(Buc2, Buc1) = MatrizCompleta(Buc2 + numColumFech, Buc1)
                    Next
                Next
            End If

        Catch ex As Exception
            MsgBox("Hay algún error en la matriz de <SERIES>.", MsgBoxStyle.Critical, My.Resources.Atencion)
            LectCorrecta = False
            Exit Sub
        End Try
        ' Monto el array de las Fechas
        Try
            Dim CodFec As Integer = 0
            If Not observad Then
                CodFec = CodFecha
            Else
                CodFec = CodFecha_Obs
            End If
            ' The abscissas follow this read's own code. Each case fills both the chart array
            ' (Abcisas or Abcisas_Obs) and the per-part table. Date strings go through
            ' Convert.ToDateTime, so parsing follows the current culture, and fields that do not
            ' form a date go to the Catch below.
            Select Case CodFec
                ' Code 0: the x values are 1, 2, 3..., one per data line, and the file's columns
                ' are ignored.
                Case 0
                    'serie de numeros consecutivos
                    Dim Consecutivo(LineasSerie.Length - 1) As Double
                    For i As Integer = 0 To Consecutivo.Length - 1
                        Consecutivo(i) = i + 1
                    Next
                    If Not observad Then
                        Abcisas = Consecutivo
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, Bucle) = Abcisas(Bucle)
                        Next
                    Else
                        Abcisas_Obs = Consecutivo
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, Bucle) = Abcisas_Obs(Bucle)
                        Next
                    End If
                ' Code -1: column 0 holds a year, which becomes the first day of that year.
                Case -1
                    Dim Seguidor(LineasSerie.Length - 1) As DateTime
                    For i As Integer = 0 To LineasSerie.Length - 1
                        Seguidor(i) = Convert.ToDateTime("1-1-" & MatrizCompleta(0, i))
                    Next
                    If Not observad Then
                        Abcisas = Seguidor
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, Bucle) = MatrizCompleta(0, Bucle)
                        Next
                    Else
                        Abcisas_Obs = Seguidor
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, Bucle) = MatrizCompleta(0, Bucle)
                        Next
                    End If
                ' Code -2: day 1 followed by columns 0 and 1, joined with dashes. Both columns are
                ' kept as parts.
                Case -2
                    Dim Seguidor(LineasSerie.Length - 1) As DateTime
                    For i As Integer = 0 To LineasSerie.Length - 1
                        Seguidor(i) = Convert.ToDateTime("1-" & MatrizCompleta(0, i) & "-" & MatrizCompleta(1, i))
                    Next
                    If Not observad Then
                        Abcisas = Seguidor
                        ReDim Abcisas_Separadas(1, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, Bucle) = MatrizCompleta(0, Bucle)
                            Abcisas_Separadas(1, Bucle) = MatrizCompleta(1, Bucle)
                        Next
                    Else
                        Abcisas_Obs = Seguidor
                        ReDim Abcisas_Separadas_Obs(1, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, Bucle) = MatrizCompleta(0, Bucle)
                            Abcisas_Separadas_Obs(1, Bucle) = MatrizCompleta(1, Bucle)
                        Next
                    End If
                ' Code -3: columns 0, 1 and 2 joined with dashes form the full date.
                Case -3
                    Dim Seguidor(LineasSerie.Length - 1) As DateTime
                    For i As Integer = 0 To LineasSerie.Length - 1
                        Seguidor(i) = Convert.ToDateTime(MatrizCompleta(0, i) & "-" & MatrizCompleta(1, i) & "-" & MatrizCompleta(2, i))
                    Next
                    If Not observad Then
                        Abcisas = Seguidor
                        ReDim Abcisas_Separadas(2, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, Bucle) = MatrizCompleta(0, Bucle)
                            Abcisas_Separadas(1, Bucle) = MatrizCompleta(1, Bucle)
                            Abcisas_Separadas(2, Bucle) = MatrizCompleta(2, Bucle)
                        Next
                    Else
                        Abcisas_Obs = Seguidor
                        ReDim Abcisas_Separadas_Obs(2, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, Bucle) = MatrizCompleta(0, Bucle)
                            Abcisas_Separadas_Obs(1, Bucle) = MatrizCompleta(1, Bucle)
                            Abcisas_Separadas_Obs(2, Bucle) = MatrizCompleta(2, Bucle)
                        Next
                    End If
                ' Code -4: labels of the form Semana n, built from column 0 and kept as strings.
                Case -4
                    Dim Consecutivo(LineasSerie.Length - 1) As String
                    For i As Integer = 0 To Consecutivo.Length - 1
                        Consecutivo(i) = "Semana " & MatrizCompleta(0, i)
                    Next
                    If Not observad Then
                        Abcisas = Consecutivo
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, Bucle) = MatrizCompleta(0, Bucle)
                        Next
                    Else
                        Abcisas_Obs = Consecutivo
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, Bucle) = MatrizCompleta(0, Bucle)
                        Next
                    End If
                ' Code -5: day 1, column 0 and a fixed year, so only column 0 changes from line to
                ' line.
                Case -5
                    Dim Seguidor(LineasSerie.Length - 1) As DateTime
                    For i As Integer = 0 To LineasSerie.Length - 1
                        Seguidor(i) = Convert.ToDateTime("1-" & MatrizCompleta(0, i) & "-2000")
                    Next
                    If Not observad Then
                        Abcisas = Seguidor
                        ReDim Abcisas_Separadas(0, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            Abcisas_Separadas(0, Bucle) = MatrizCompleta(0, Bucle)
                        Next
                    Else
                        Abcisas_Obs = Seguidor
                        ReDim Abcisas_Separadas_Obs(0, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            Abcisas_Separadas_Obs(0, Bucle) = MatrizCompleta(0, Bucle)
                        Next
                    End If
                ' Codes -6, -7, -8 and -13 are recognised by ConfigTabla, but here they end the
                ' read with a not-programmed message.
                Case -6
                    MsgBox("Aún no está programado este tipo de formato de fecha. Disculpe las molestias.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                Case -7
                    MsgBox("Aún no está programado este tipo de formato de fecha. Disculpe las molestias.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                Case -8
                    MsgBox("Aún no está programado este tipo de formato de fecha. Disculpe las molestias.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                ' Monthly codes: dates are generated from the ANIINI to MESFIN range, one month
                ' per data line, and are not read from the columns. A start of 11 in year A and an
                ' end of 2 in year A+1 give four months, so the block must have exactly four
                ' lines.
                Case -15, -14, -12, -11
                    Dim Seguidor(LineasSerie.Length - 1) As DateTime
                    If Not observad Then
                        ReDim Abcisas_Separadas(1, Seguidor.Length - 1)
                    Else
                        ReDim Abcisas_Separadas_Obs(1, Seguidor.Length - 1)
                    End If
                    Dim conta As Integer = 0
                    Dim MesSeguidor As Integer = mesini
                    Dim AnioSeguidor As Integer = Aniini
                    Do While AnioSeguidor < anifin + 1
                        ' Leaves the loop after MESFIN of the final year. When MESFIN is 12 the
                        ' month wraps to 1 instead, and the While condition ends the loop once the
                        ' year passes ANIFIN.
                        If MesSeguidor = mesfin + 1 And AnioSeguidor = anifin Then GoTo final1

                        ' There are more months than data lines. Stopping here keeps conta inside
                        ' Seguidor.
                        If conta = LineasSerie.Length Then
                            MsgBox("No coinciden las fechas con la longitud de las series.", MsgBoxStyle.Critical, My.Resources.Atencion)
                            LectCorrecta = False
                            Exit Sub
                        End If
                        Seguidor(conta) = Convert.ToDateTime("1-" & MesSeguidor & "-" & AnioSeguidor)
                        If Not observad Then
                            Abcisas_Separadas(0, conta) = MesSeguidor
                            Abcisas_Separadas(1, conta) = AnioSeguidor
                        Else
                            Abcisas_Separadas_Obs(0, conta) = MesSeguidor
                            Abcisas_Separadas_Obs(1, conta) = AnioSeguidor
                        End If
                        MesSeguidor += 1
                        If Not MesSeguidor <= 12 Then
                            MesSeguidor = 1
                            AnioSeguidor += 1
                        End If
                        conta += 1
                    Loop
final1:
                    ' There are fewer months than data lines.
                    If Not conta = LineasSerie.Length Then
                        MsgBox("No coinciden las fechas con la longitud de las series.", MsgBoxStyle.Critical, My.Resources.Atencion)
                        LectCorrecta = False
                        Exit Sub
                    End If
                    If Not observad Then
                        Abcisas = Seguidor
                    Else
                        Abcisas_Obs = Seguidor
                    End If
                Case -13
                    MsgBox("Aún no está programado este tipo de formato de fecha. Disculpe las molestias.", MsgBoxStyle.Critical, My.Resources.Atencion)
                    LectCorrecta = False
                    Exit Sub
                ' Other codes, such as the positive ones: each x label joins the line's first
                ' numColumFech values with dashes, so 3 and 7 give 3-7. Each part is also kept in
                ' the per-part table.
                Case Else
                    Dim Seguidor(LineasSerie.Length - 1) As String
                    'Los desplegables
                    For Bucle1 As Integer = 0 To LineasSerie.Length - 1
                        'For bucle es el cambio de línea
                        For Bucle2 As Integer = 0 To numColumFech - 1
                            'For el contador de los códigos
                            Seguidor(Bucle1) = Seguidor(Bucle1) & MatrizCompleta(Bucle2, Bucle1) & "-"
                        Next
                        Seguidor(Bucle1) = Seguidor(Bucle1).TrimEnd("-")
                    Next
                    If Not observad Then
                        Abcisas = Seguidor
                        ReDim Abcisas_Separadas(numColumFech - 1, Abcisas.Length - 1)
                        For Bucle As Object = 0 To Abcisas.length - 1
                            For Bucle2 As Integer = 0 To numColumFech - 1
                                Abcisas_Separadas(Bucle2, Bucle) = MatrizCompleta(Bucle2, Bucle)
                            Next
                        Next
                    Else
                        Abcisas_Obs = Seguidor
                        ReDim Abcisas_Separadas_Obs(numColumFech - 1, Abcisas_Obs.Length - 1)
                        For Bucle As Object = 0 To Abcisas_Obs.length - 1
                            For Bucle2 As Integer = 0 To numColumFech - 1
                                Abcisas_Separadas_Obs(Bucle2, Bucle) = MatrizCompleta(Bucle2, Bucle)
                            Next
                        Next
                    End If
            End Select
        Catch ex As Exception
            MsgBox("Ha habido algún error en la lectura de las abcisas del gráfico.", MsgBoxStyle.Critical, My.Resources.Atencion)
            LectCorrecta = False
        End Try
    End Sub
    ''' <summary>
    ''' Maps a negative date code to the number of leading date columns in each data line and, for
    ''' most codes, sets TipoSerie and TituloEjeX as a side effect. Codes -11, -12 and -15 depend on
    ''' observados. A main read gets 0 columns, because its dates come from the ANIINI to MESFIN
    ''' tags. An observed read gets 2 columns, and TipoSerie and TituloEjeX are left untouched. Any
    ''' other value, including 0, is returned as an Integer, so unknown negative codes stay negative
    ''' and the caller rejects them.
    ''' </summary>
    Public Function ConfigTabla(ByVal codigo As Double) As Integer
        Select Case codigo
            Case -1
                TipoSerie = Charter_Grafico.TipoSeries.SerieAnual
                TituloEjeX = "Fecha"
                Return 1
            Case -2
                TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                TituloEjeX = "Fecha"
                Return 2
            Case -3
                TipoSerie = Charter_Grafico.TipoSeries.SerieDiaria
                TituloEjeX = "Fecha"
                Return 3
            Case -4
                TipoSerie = Charter_Grafico.TipoSeries.SerieString
                TituloEjeX = "Fecha"
                Return 1
            Case -5
                TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                TituloEjeX = "Fecha"
                Return 1
            Case -6
                TipoSerie = Charter_Grafico.TipoSeries.SerieString
                TituloEjeX = "Fecha"
                Return 2
            Case -7
                TipoSerie = Charter_Grafico.TipoSeries.SerieString
                TituloEjeX = "Fecha"
                Return 2
            Case -8
                TipoSerie = Charter_Grafico.TipoSeries.SerieHoraria
                TituloEjeX = "Fecha"
                Return 4
            Case -11
                'esta es de la versión web
                If Not observados Then
                    TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                    TituloEjeX = "Fecha"
                    Return 0
                Else
                    Return 2
                End If
            Case -12
                'esta es de la versión web
                If Not observados Then
                    TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                    TituloEjeX = "Fecha"
                    Return 0
                Else
                    Return 2
                End If
            Case -13
                TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                TituloEjeX = "Fecha"
                Return 3
            ' -14 sets the type but not TituloEjeX, which a main read has just cleared, so the
            ' axis title stays empty. Its month labels come from vectMeses.
            Case -14
                TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                Return 0
            Case -15
                If Not observados Then
                    TipoSerie = Charter_Grafico.TipoSeries.SerieMensual
                    TituloEjeX = "Fecha"
                    Return 0
                Else
                    Return 2
                End If
            Case Else
                Return CInt(codigo)
        End Select
    End Function
End Class
