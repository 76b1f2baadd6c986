''' <summary>
''' Replaces selected monthly series in a Simges inflow file, in a database, or in both, with series
''' taken from two EvalHid files. Every step and failure is appended to E2S_incidencias.sal. Main
''' reads the paths, scenario, substitution type and source-to-target pairs from E2S.config;
''' LecturaArchivos then loads the three files as text, and MatricesEvalhid turns the EvalHid texts
''' into string matrices. Type 1 runs Sustitucion1, which parses the Simges file, overwrites its
''' columns and writes it back; type 2 runs Sustitucion2, which deletes and reinserts the target
''' elements' monthly records; type 3 runs both. All state lives in module fields, so these steps
''' must run in this order, each reading what the earlier ones stored.
''' </summary>
Module Module1

    ''' <summary>
    ''' These four paths come from the second line of their config tags, with single quotes trimmed.
    ''' A missing tag leaves the path Nothing, and the later read or existence check of that file
    ''' then fails and is logged.
    ''' </summary>
    Private rutaBDAQT As String
    Private rutaAportDALVOLOR As String
    Private rutaAportEvalHid As String
    Private rutaInfiltraEvalHid As String
    ''' <summary>
    ''' Scenario code placed in every database query. It is 0 when the tag is missing or not
    ''' numeric, and Sustitucion2 refuses to run with 0.
    ''' </summary>
    Private Escenario As Integer
    ''' <summary>
    ''' Inflow pairs, one column per pair: row 0 holds the EvalHid series number and row 1 the
    ''' target number, both counting from 1. For pair (3, 5), series 3 sits in EvalHid matrix column
    ''' 4 and lands in Simges matrix column 6.
    ''' </summary>
    Private vectcambioAporta(,) As Integer
    ''' <summary>
    ''' Same layout as vectcambioAporta, for the infiltration file.
    ''' </summary>
    Private vectcambioInfiltra(,) As Integer
    ''' <summary>
    ''' Pair counts from the config. They stay 0 when the block has no count line, and a count of 0
    ''' makes every later step skip that source.
    ''' </summary>
    Private numAport As Integer
    Private numColumnaInfiltra As Integer
    ''' <summary>
    ''' Cleared by LecturaArchivos when the matching file cannot be read. The later steps then skip
    ''' that source.
    ''' </summary>
    Private ExisteAportEvalHid As Boolean = True
    Private ExisteInfiltraEvalHid As Boolean = True
    Private ExisteAportDALVOLOR As Boolean = True
    ''' <summary>
    ''' Holds the five header lines of the Simges file joined together. Each line after the first
    ''' keeps its leading line feed, which EscribeAportDALVOLOR uses to split them again.
    ''' </summary>
    Private EncabezadoDALVOLOR As String = ""
    ''' <summary>
    ''' Raw text of each file as read by LecturaArchivos. MatricesEvalhid rewraps the two EvalHid
    ''' texts in place.
    ''' </summary>
    Private ContentAportaEvalHid As String
    Private ContentAportaDALVOLOR As String
    Private ContentInfiltraEvalHid As String
    ''' <summary>
    ''' The second index is the month row. The EvalHid matrices hold the month in column 0, the year
    ''' in column 1 and series n in column n + 1. The Simges matrix holds the year in column 0 and
    ''' the month in column 1, which is why CambiaColumnas compares them crosswise.
    ''' </summary>
    Private MatrizAportaEvalHid(,) As String
    Private MatrizInfiltraEvalHid(,) As String
    Private MatrizAportaDALVOLOR(,) As String
    ''' <summary>
    ''' Set when a series file does not have exactly two date columns or a row cannot be read.
    ''' Main stops when it is set.
    ''' </summary>
    Private errorLectEval As Boolean = False
    ''' <summary>
    ''' Result flags of CambiaColumnas and EscribeAportDALVOLOR, read by Sustitucion1 right after
    ''' each call.
    ''' </summary>
    Private errorCambioColum As Boolean = False
    Private errorEscritura As Boolean = False

    ''' <summary>
    ''' Database editor created anew on each Sustitucion2 run, for rutaBDAQT and Escenario.
    ''' </summary>
    Friend mcBDA As EditorBDA

    ''' <summary>
    ''' Reads the configuration, loads and parses the EvalHid series, then dispatches on the
    ''' SUSTITUCION value. Every early Return skips the closing Fin line, so a log block without
    ''' that line marks a run that stopped.
    ''' </summary>
    Sub Main()

        ' Read with the system default code page, the same encoding used for every file this
        ' module reads and writes.
        Dim texto As String = My.Computer.FileSystem.ReadAllText("E2S.config", System.Text.Encoding.Default)
        Dim TipoSustitucion As Integer

        Try
            ' Marks the start of a run in the append-only incident log. A failure to open the log
            ' at this point is ignored.
            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("--------------------------------")
                sw1.WriteLine("Inicio: " & Date.Now.ToString)
            End Using
        Catch ex As Exception
        End Try

        Dim LectCommand As New LectorXML

        If LectCommand.Lee(texto) Then

            Dim vectAux() As String

            Try
                ' The path is the second line of the tag text with enclosing single quotes
                ' removed. For text vbNewLine & "'datos.mdb'" & vbNewLine, the split gives "",
                ' "'datos.mdb'" and "", so the path is datos.mdb. A tag without a second line
                ' throws, which is only logged.
                rutaBDAQT = LectCommand.DameValor("BDAQT")
                vectAux = Split(rutaBDAQT, vbNewLine)
                rutaBDAQT = vectAux(1)
                rutaBDAQT = rutaBDAQT.Trim("'")
            Catch ex As Exception
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No existe la etiqueta BDAQT.")
                End Using
            End Try

            vectAux = Nothing

            Try
                ' The tag text is converted to Integer implicitly. A missing or non-numeric value
                ' lands in the Catch and leaves 0.
                Escenario = LectCommand.DameValor("ESCENARIO")
            Catch ex As Exception
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No existe o hay un error en la etiqueta ESCENARIO.")
                End Using
                Escenario = 0
            End Try

            Try
                rutaAportDALVOLOR = LectCommand.DameValor("ARCHIVOAPORTSIMGES")
                vectAux = Split(rutaAportDALVOLOR, vbNewLine)
                rutaAportDALVOLOR = vectAux(1)
                rutaAportDALVOLOR = rutaAportDALVOLOR.Trim("'")
            Catch ex As Exception
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No existe o hay un error en la etiqueta ARCHIVOAPORTSIMGES.")
                End Using
            End Try

            vectAux = Nothing

            Try
                rutaAportEvalHid = LectCommand.DameValor("ARCHIVOAPORTACIONESEVALHID")
                vectAux = Split(rutaAportEvalHid, vbNewLine)
                rutaAportEvalHid = vectAux(1)
                rutaAportEvalHid = rutaAportEvalHid.Trim("'")
            Catch ex As Exception
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No existe o hay un error en la etiqueta ARCHIVOAPORTACIONESEVALHID.")
                End Using
            End Try

            vectAux = Nothing

            Try
                rutaInfiltraEvalHid = LectCommand.DameValor("ARCHIVOESCORRRENTIASUBTEVALHID")
                vectAux = Split(rutaInfiltraEvalHid, vbNewLine)
                rutaInfiltraEvalHid = vectAux(1)
                rutaInfiltraEvalHid = rutaInfiltraEvalHid.Trim("'")
            Catch ex As Exception
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No existe o hay un error en la etiqueta ARCHIVOESCORRRENTIASUBTEVALHID.")
                End Using
            End Try

            vectAux = Nothing

            Try
                ' Unlike the path tags, an unreadable substitution type ends the run here.
                TipoSustitucion = LectCommand.DameValor("SUSTITUCION")
            Catch ex As Exception
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No existe o hay un error en la etiqueta SUSTITUCION.")
                End Using
                TipoSustitucion = 0
                Return
            End Try

            Dim Aux As String
            ' Layout: the second line is the pair count, followed by one "source<TAB>target" line
            ' per pair. A count of 0, or an empty block, gives empty arrays, and the numAport > 0
            ' checks then skip inflows entirely.
            Aux = LectCommand.DameValor("SUSTITUCIONAPORTACIONES")

            vectAux = Split(Aux, vbNewLine)

            ' Without a second line, numAport keeps its earlier value, which is 0 on a fresh run.
            ' ReDim with upper bound -1 then makes a zero-length pair array. For example, the
            ' lines "", "2", "3<TAB>5" and "7<TAB>1" give numAport 2 and the pairs (3,5) and
            ' (7,1).
            If vectAux.Length > 1 Then numAport = vectAux(1)
            ReDim vectcambioAporta(1, numAport - 1)

            For i As Integer = 0 To numAport - 1
                Try
                    Dim columnas() As String = Split(vectAux(i + 2), vbTab)

                    vectcambioAporta(0, i) = columnas(0)
                    vectcambioAporta(1, i) = columnas(1)
                Catch ex As Exception
                    Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        Sr1.WriteLine("Error en la lectura de la etiqueta SUSTITUCIONAPORTACIONES.")
                    End Using
                    Return
                End Try
            Next

            vectAux = Nothing

            Aux = LectCommand.DameValor("SUSTITUCIONINFILTRACIONES")
            vectAux = Split(Aux, vbNewLine)

            ' Same layout and zero-count behaviour as the inflow block above.
            If vectAux.Length > 1 Then numColumnaInfiltra = vectAux(1)
            ReDim vectcambioInfiltra(1, numColumnaInfiltra - 1)

            For i As Integer = 0 To numColumnaInfiltra - 1
                Try
                    Dim columnas() As String = Split(vectAux(i + 2), vbTab)

                    vectcambioInfiltra(0, i) = columnas(0)
                    vectcambioInfiltra(1, i) = columnas(1)
                Catch ex As Exception
                    Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        Sr1.WriteLine("Error en la lectura de la etiqueta SUSTITUCIONINFILTRACIONES.")
                    End Using
                    Return
                End Try
            Next

            vectAux = Nothing

        Else

            Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                Sr1.WriteLine("Ha habido algún problema en la lectura del archivo.")
            End Using

            Return

        End If

        ' The order matters. MatricesEvalhid needs the texts and Exist flags set by
        ' LecturaArchivos, and both substitutions need the matrices.
        LecturaArchivos()
        MatricesEvalhid()

        ' The date-column check and any other parse error in MatricesEvalhid set errorLectEval, so
        ' no partial matrix is written.
        If errorLectEval = True Then
            Return
        End If

        Select Case TipoSustitucion
            ' Type 0 does nothing on purpose and ends before the Fin line.
            Case 0

                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("El tipo de sustitución 0 implica no llevar a cabo ningún cambio.")
                End Using

                Return
            Case 1

                If Not Sustitucion1() Then
                    Return
                End If
            Case 2

                If Not Sustitucion2() Then
                    Return
                End If
            ' Type 3 runs the database substitution first and the file substitution second. The
            ' second runs even when the first fails, and the Fin line is written only if both
            ' succeed.
            Case 3

                Dim falloBD As Boolean = False

                If Not Sustitucion2() Then
                    falloBD = True
                End If

                Dim falloArchivo As Boolean = False

                If Not Sustitucion1() Then
                    falloArchivo = True
                End If

                If falloArchivo = True Or falloBD = True Then

                    Return
                End If
            Case Else
                Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    Sr1.WriteLine("No se reconoce el tipo de sustitución a realizar.")
                End Using
                Return
        End Select

        ' Reached only when the chosen substitution succeeded.
        Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
            Sr1.WriteLine("Fin: " & Date.Now.ToString)
        End Using

    End Sub

    Sub LecturaArchivos()

        ' Each read is attempted on its own, so one missing file does not stop the others. A
        ' Nothing path from a missing tag also fails here, clearing the matching Exist flag.
        Try
            ContentAportaEvalHid = My.Computer.FileSystem.ReadAllText(rutaAportEvalHid, System.Text.Encoding.Default)
        Catch ex As Exception
            ExisteAportEvalHid = False
            Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                Sr1.WriteLine("No existe el archivo de Aportaciones de EvalHid.")
            End Using
        End Try

        Try
            ContentInfiltraEvalHid = My.Computer.FileSystem.ReadAllText(rutaInfiltraEvalHid, System.Text.Encoding.Default)
        Catch ex As Exception
            ExisteInfiltraEvalHid = False
            Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                Sr1.WriteLine("No existe el archivo de Infiltraciones de EvalHid.")
            End Using
        End Try

        Try
            ContentAportaDALVOLOR = My.Computer.FileSystem.ReadAllText(rutaAportDALVOLOR, System.Text.Encoding.Default)
        Catch ex As Exception
            ExisteAportDALVOLOR = False
            Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                Sr1.WriteLine("No existe el archivo de Aportaciones de Aquatool.")
            End Using
        End Try


    End Sub

    Sub MatricesEvalhid()


        ' A file is parsed only when it was read and at least one pair uses it. When Lee rejects
        ' the text, nothing is logged and the matrix stays Nothing.
        If ExisteAportEvalHid And numAport > 0 Then
            Dim LectCommand As New LectorXML

            ' Wrapping the text in an e2s root lets LectorXML parse it with the same tag
            ' syntax as the configuration.
            ContentAportaEvalHid = "<e2s>" & vbNewLine & ContentAportaEvalHid & vbNewLine & "</e2s>"

            If LectCommand.Lee(ContentAportaEvalHid) Then

                Try

                    Dim nSeries As Integer
                    Dim numColumnas As Integer
                    ' NUMEROSERIES is the series count and CONFIGTABLA the total column count.
                    ' Their difference must be exactly 2, the month and year columns.
                    nSeries = LectCommand.DameValor("NUMEROSERIES")

                    numColumnas = LectCommand.DameValor("CONFIGTABLA")

                    Dim textoSeries As String
                    textoSeries = LectCommand.DameValor("SERIES")

                    ' Drops two characters at each end of the SERIES text. When the block sits on
                    ' its own lines, those are the CR LF pairs around it, so the split gives no
                    ' empty first or last line.
                    textoSeries = textoSeries.Remove(0, 2)
                    textoSeries = textoSeries.Remove(textoSeries.Length - 2, 2)

                    Dim lineas() As String

                    lineas = Split(textoSeries, vbNewLine)

                    ' Fields of the first line, taken before its trailing tabs are trimmed, are
                    ' used only to size the matrix.
                    Dim campos() As String = Split(lineas(0), vbTab)

                    If Not numColumnas - nSeries = 2 Then

                        Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                            Sr1.WriteLine("Error en la lectura del archivo de Aportaciones de EvalHid. No tiene el formato de fecha correcto.")
                        End Using

                        errorLectEval = True
                        ' Returning here also skips the infiltration file, because the run stops
                        ' on errorLectEval anyway.
                        Return
                    End If

                    ' The width is one more than the first line's field count. A later line with
                    ' more fields than that throws and is logged as a read error, and the spare
                    ' column of shorter lines stays Nothing.
                    ReDim MatrizAportaEvalHid(campos.Length, lineas.Length - 1)

                    For i As Integer = 0 To lineas.Length - 1
                        ' Trailing tabs are removed so that empty cells at the end of a row are
                        ' not taken as series.
                        lineas(i) = lineas(i).TrimEnd(vbTab)
                        campos = Nothing
                        campos = Split(lineas(i), vbTab)
                        MatrizAportaEvalHid(0, i) = campos(0)
                        MatrizAportaEvalHid(1, i) = campos(1)
                        ' With the offset fixed at 2, this copies field k to column k for every k
                        ' from 2 up. For example, the line "10<TAB>1990<TAB>1.2<TAB>3.4" fills
                        ' columns 0 to 3 with 10, 1990, 1.2 and 3.4, so series 2 sits in column 3.
                        For j As Integer = 0 To campos.Length - 1 - (numColumnas - nSeries)
                            MatrizAportaEvalHid(j + 2, i) = campos(j + (numColumnas - nSeries))
                        Next

                    Next

                Catch ex As Exception
                    Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        Sr1.WriteLine("Error en la lectura del archivo de Aportaciones de EvalHid.")
                    End Using
                    errorLectEval = True
                    Return
                End Try

            End If

        End If

        If ExisteInfiltraEvalHid And numColumnaInfiltra > 0 Then
            Dim LectCommand As New LectorXML

            ' Same parsing as the inflow file above, stored in MatrizInfiltraEvalHid and with the
            ' same error handling.
            ContentInfiltraEvalHid = "<e2s>" & vbNewLine & ContentInfiltraEvalHid & vbNewLine & "</e2s>"

            If LectCommand.Lee(ContentInfiltraEvalHid) Then

                Try
                    Dim nSeries As Integer
                    Dim numColumnas As Integer
                    nSeries = LectCommand.DameValor("NUMEROSERIES")

                    numColumnas = LectCommand.DameValor("CONFIGTABLA")

                    Dim textoSeries As String
                    textoSeries = LectCommand.DameValor("SERIES")

                    textoSeries = textoSeries.Remove(0, 2)
                    textoSeries = textoSeries.Remove(textoSeries.Length - 2, 2)

                    Dim lineas() As String = Split(textoSeries, vbNewLine)

                    Dim campos() As String = Split(lineas(0), vbTab)

                    If Not numColumnas - nSeries = 2 Then

                        Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                            Sr1.WriteLine("Error en la lectura del archivo de Infiltraciones de EvalHid. No tiene el formato de fechas correcto.")
                        End Using

                        errorLectEval = True
                        Return
                    End If


                    ReDim MatrizInfiltraEvalHid(campos.Length, lineas.Length - 1)

                    For i As Integer = 0 To lineas.Length - 1
                        lineas(i) = lineas(i).TrimEnd(vbTab)
                        campos = Nothing
                        campos = Split(lineas(i), vbTab)

                        MatrizInfiltraEvalHid(0, i) = campos(0)
                        MatrizInfiltraEvalHid(1, i) = campos(1)
                        For j As Integer = 0 To campos.Length - 1 - (numColumnas - nSeries)

                            MatrizInfiltraEvalHid(j + 2, i) = campos(j + (numColumnas - nSeries))
                        Next
                    Next

                Catch ex As Exception
                    Using Sr1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        Sr1.WriteLine("Error en la lectura del archivo de Infiltraciones de EvalHid.")
                    End Using
                    errorLectEval = True
                    Return
                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Splits the Simges text into five header lines, kept in EncabezadoDALVOLOR, and a matrix of
    ''' the data rows after them. It has no error handling of its own, so the text must have at
    ''' least six lines, and no data row may be wider than the first.
    ''' </summary>
    Sub LectAportDALVOLOR()

        ' Each string argument acts as its first character here. The first call strips trailing
        ' line feeds, the second strips trailing carriage returns, and the split below cuts on
        ' carriage returns only. A file ending in one CR LF pair therefore gives no empty last
        ' row.
        ContentAportaDALVOLOR = ContentAportaDALVOLOR.TrimEnd(vbLf)
        ContentAportaDALVOLOR = ContentAportaDALVOLOR.TrimEnd(vbCrLf)
        Dim lineas() As String = ContentAportaDALVOLOR.Split(vbCrLf)
        Dim BucDato As Integer

        ' EncabezadoDALVOLOR starts empty and is appended to, so this relies on a single call per
        ' run.
        For BucDato = 0 To 4
            ' Header lines are joined as they are. The line feeds they keep are the separators
            ' EscribeAportDALVOLOR splits on.
            EncabezadoDALVOLOR = EncabezadoDALVOLOR & lineas(BucDato)
        Next

        Dim campos() As String = Split(lineas(5), vbTab)

        ' The width comes from the first data row, and there is one row per line after the five
        ' header lines. For 5 header lines and 12 data lines, lineas has 17 entries and the rows
        ' run from 0 to 11.
        ReDim MatrizAportaDALVOLOR(campos.Length - 1, lineas.Length - 6)

        For i As Integer = 0 To lineas.Length - 6

            campos = Nothing

            campos = Split(lineas(i + 5), vbTab)
            ' Removes the line feed that each line keeps after the split on carriage returns, so
            ' column 0 compares cleanly with the EvalHid year.
            campos(0) = campos(0).Trim(vbLf)

            For j As Integer = 0 To campos.Length - 1
                MatrizAportaDALVOLOR(j, i) = campos(j)
            Next

        Next

    End Sub

    ''' <summary>
    ''' Copies EvalHid series into MatrizAportaDALVOLOR by the configured pairs. Inflows go first and
    ''' infiltrations second, so an infiltration aimed at the same column overwrites the inflow. Any
    ''' failed check leaves errorCambioColum True.
    ''' </summary>
    Sub CambiaColumnas(ByVal MatCCAport(,) As Integer, ByVal MatCCInfiltra(,) As Integer)

        Try

            If ExisteAportEvalHid And numAport > 0 Then

                ' The Simges start year and month (columns 0 and 1) must equal the EvalHid start
                ' year and month (columns 1 and 0). The comparison is on text, so "01" and "1"
                ' count as different.
                If MatrizAportaDALVOLOR(0, 0) <> MatrizAportaEvalHid(1, 0) Or MatrizAportaDALVOLOR(1, 0) <> MatrizAportaEvalHid(0, 0) Then

                    errorCambioColum = True
                    Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        sw1.WriteLine("La fecha inicial del archivo de aportaciones de Simges no coincide con la del archivo de aportaciones de EvalHid. No continuará el proceso.")
                    End Using
                    Return
                End If

                ' EvalHid must cover at least as many months as the Simges file. Extra EvalHid
                ' months at the end are ignored, because the copy runs over Simges rows only.
                If MatrizAportaEvalHid.GetLength(1) < MatrizAportaDALVOLOR.GetLength(1) Then

                    errorCambioColum = True
                    Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        sw1.WriteLine("El periodo de aportaciones de EvalHid es inferior al de aportaciones de Aquatool. No continuará el proceso.")
                    End Using
                    Return
                End If
                ' Each pair copies a whole column row by row, relying on both files starting at
                ' the same month. With pair (3, 5), Simges column 6 of row j gets EvalHid column 4
                ' of row j.
                For i As Integer = 0 To MatCCAport.GetLength(1) - 1
                    For j As Integer = 0 To MatrizAportaDALVOLOR.GetLength(1) - 1
                        MatrizAportaDALVOLOR(MatCCAport(1, i) + 1, j) = MatrizAportaEvalHid(MatCCAport(0, i) + 1, j)
                    Next
                Next

            End If

            ' Runs after the inflow copy has already changed the matrix. A failed check here still
            ' returns without writing, because Sustitucion1 checks the flag.
            If ExisteInfiltraEvalHid And numColumnaInfiltra > 0 Then

                If MatrizAportaDALVOLOR(0, 0) <> MatrizInfiltraEvalHid(1, 0) Or MatrizAportaDALVOLOR(1, 0) <> MatrizInfiltraEvalHid(0, 0) Then

                    errorCambioColum = True
                    Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        sw1.WriteLine("La fecha inicial del archivo de aportaciones de Simges no coincide con la del archivo de infiltraciones de EvalHid. No continuará el proceso.")
                    End Using
                    Return
                End If

                If MatrizInfiltraEvalHid.GetLength(1) < MatrizAportaDALVOLOR.GetLength(1) Then

                    errorCambioColum = True
                    Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        sw1.WriteLine("El periodo de infiltraciones de EvalHid es inferior al de aportaciones de Aquatool. No continuará el proceso.")
                    End Using
                    Return
                End If

                For i As Integer = 0 To MatCCInfiltra.GetLength(1) - 1
                    For j As Integer = 0 To MatrizAportaDALVOLOR.GetLength(1) - 1
                        MatrizAportaDALVOLOR(MatCCInfiltra(1, i) + 1, j) = MatrizInfiltraEvalHid(MatCCInfiltra(0, i) + 1, j)
                    Next
                Next

            End If

            ' Reset here so that a flag set by an earlier call does not block this one.
            errorCambioColum = False

        Catch ex As Exception
            errorCambioColum = True
            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("Se ha producido un error en la sustitución de las columnas del archivo de aportaciones.")
            End Using
        End Try

    End Sub

    ''' <summary>
    ''' Writes MatrizAportaDALVOLOR back over the Simges file.
    ''' </summary>
    Sub EscribeAportDALVOLOR()

        Try
            ' The backup is made only when none exists, so it keeps the file as it was before the
            ' first substitution, and later runs do not replace it. A backup failure is logged,
            ' but the overwrite still goes ahead.
            If Not System.IO.File.Exists(rutaAportDALVOLOR & ".bak") Then
                System.IO.File.Copy(rutaAportDALVOLOR, rutaAportDALVOLOR & ".bak")
            End If
        Catch ex As Exception
            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("No se ha realizado correctamente la copia del archivo de aportaciones de Simges.")
            End Using

        End Try

        Try

            ' False truncates the file, which is then rebuilt entirely from the header and matrix.
            Using sWAportacionDALVOLOR As New IO.StreamWriter(rutaAportDALVOLOR, False, System.Text.Encoding.Default)
                ' CR LF on every system, since LectAportDALVOLOR splits the file it reads on CR.
                sWAportacionDALVOLOR.NewLine = vbCrLf

                ' Splitting on line feeds recovers the five header lines joined in LectAportDALVOLOR.
                Dim Encabezado() As String = EncabezadoDALVOLOR.Split(vbLf)

                Dim NuevaLinea As String
                ' Exactly five entries come back, since the first header line has no line feed
                ' before it.
                For i As Integer = 0 To 4
                    sWAportacionDALVOLOR.WriteLine(Encabezado(i))
                Next

                For i As Integer = 0 To MatrizAportaDALVOLOR.GetLength(1) - 1
                    NuevaLinea = ""
                    For j As Integer = 0 To MatrizAportaDALVOLOR.GetLength(0) - 1
                        NuevaLinea = NuevaLinea & MatrizAportaDALVOLOR(j, i) & vbTab
                    Next
                    ' Trim removes the trailing separator, and also any tabs at the start left by
                    ' empty leading cells.
                    NuevaLinea = NuevaLinea.Trim(vbTab)
                    ' The last row is written without a line break, matching the trimmed form
                    ' LectAportDALVOLOR reads.
                    If i <> MatrizAportaDALVOLOR.GetLength(1) - 1 Then
                        sWAportacionDALVOLOR.WriteLine(NuevaLinea)
                    Else
                        sWAportacionDALVOLOR.Write(NuevaLinea)
                    End If
                Next

            End Using

            ' Cleared only after the Using block has closed the file without error.
            errorEscritura = False

        Catch ex As Exception
            errorEscritura = True
            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("Se ha producido un error en la escritura del archivo de aportaciones de Simges.")
            End Using
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the Simges file was rebuilt and written.
    ''' </summary>
    Function Sustitucion1() As Boolean

        ' Read, column change and write run in this order. LectAportDALVOLOR fills the matrix and
        ' header the other two need. A failed date or length check returns before anything is
        ' written, so the file and its backup stay as they were.
        Dim correcto As Boolean = False

        If Not ExisteAportDALVOLOR Then
            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("No existe el Archivo de Aportaciones de Simges. No se puede realizar esta sustitución.")
            End Using
        Else

            LectAportDALVOLOR()

            CambiaColumnas(vectcambioAporta, vectcambioInfiltra)

            If errorCambioColum = True Then
                Return correcto
            End If

            EscribeAportDALVOLOR()

            If errorEscritura = True Then
                Return correcto
            End If

            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("La sustitución del archivo de aportaciones de Simges se ha realizado correctamente.")
            End Using

            correcto = True

        End If

        Return correcto

    End Function

    Function Sustitucion2() As Boolean

        ' Replaces the target elements' monthly records in TAuxMensualHistor with the EvalHid
        ' series. It checks that the database answers and has Aportacion rows for the scenario,
        ' maps target numbers to element codes, deletes the records in the EvalHid period, then
        ' adds one row per pair and month through a DataSet update. It returns True only when that
        ' update was reached.
        Dim correcto As Boolean = False

        If Not IO.File.Exists(rutaBDAQT) Then
            Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                sw1.WriteLine("No existe el Archivo de la BD de DALVOLOR. No se puede hacer este tipo de sustitución.")
            End Using
        Else

            If Escenario = 0 Then
                Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    sw1.WriteLine("El escenario definido no es válido. No se puede hacer este tipo de sustitución.")
                End Using

            Else
                mcBDA = New EditorBDA(rutaBDAQT, Escenario)

                Dim dts As DataTable
                Try
                    mcBDA.AbrirBDA()

                    Try
                        ' A test query on the Escenario table only confirms that the file is a
                        ' usable database; its rows are not used.
                        dts = mcBDA.dtConsultaBD("select NomEscenario, CodEscenario from Escenario", False)
                        ' A Nothing result is turned into an exception, so it takes the same
                        ' log-and-return path as a failed query.
                        If dts Is Nothing Then Throw New DataException()

                    Catch ex As Exception
                        Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                            sw1.WriteLine("La base de datos que has intentado abrir es incorrecta.")
                        End Using
                        mcBDA.CerrarBDA()
                        Return correcto


                    End Try
                    mcBDA.CerrarBDA()
                Catch ex As Exception
                    Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        sw1.WriteLine("La base de datos que has intentado abrir es incorrecta.")
                    End Using

                    Return correcto
                End Try


                Try
                    ' At least one Aportacion row for this scenario with FuenteDatos 2 is
                    ' required. Otherwise the run stops before any delete.
                    dts = mcBDA.dtConsultaBD("SELECT Aportacion.CodEscenario, Aportacion.FuenteDatos FROM Aportacion WHERE (((Aportacion.CodEscenario)=" & Escenario & ") AND ((Aportacion.FuenteDatos)=2));", False)
                    If dts.Rows.Count = 0 Then
                        Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                            sw1.WriteLine("No hay aportaciones en BD.")
                        End Using
                        Return correcto
                    End If
                Catch ex As Exception
                    Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                        sw1.WriteLine("La base de datos que has intentado abrir es incorrecta.")
                    End Using
                    Return correcto
                End Try

                'Conseguir el número de elemento de la aportación en la BD
                mcBDA.AbrirBDA()
                ' Element codes of the scenario with TipoDato 202, in the order the query returns
                ' them. Target number n in the pairs picks the n-th code.
                dts = mcBDA.dtConsultaBD("SELECT TAuxEscElem.CodEscenario, TAuxEscElem.CodElemento, TAuxEscElem.NomElem, TauxArchivos.TipoDato, TauxArchivos.Columna FROM TauxArchivos INNER JOIN TAuxEscElem ON (TauxArchivos.CodEscenario = TAuxEscElem.CodEscenario) AND (TauxArchivos.CodDato = TAuxEscElem.CodElemento) WHERE (((TAuxEscElem.CodEscenario)=" & Escenario & ") AND ((TauxArchivos.TipoDato)=202));", False)
                mcBDA.CerrarBDA()
                Dim CodElementos() As Integer
                ReDim CodElementos(dts.Rows.Count - 1)
                Dim contador As Integer = 0

                For Each drow As DataRow In dts.Rows

                    CodElementos(contador) = drow("CodElemento")
                    contador = contador + 1

                Next

                Dim CodElemAporta() As Integer
                Dim CodElemInfiltra() As Integer

                If ExisteAportEvalHid And numAport > 0 Then
                    ReDim CodElemAporta(vectcambioAporta.GetLength(1) - 1)

                    For contador = 0 To CodElemAporta.Length - 1
                        ' Target numbers count from 1, so target 3 selects CodElementos(2).
                        ' Targets must not exceed the number of codes found.
                        CodElemAporta(contador) = CodElementos(vectcambioAporta(1, contador) - 1)
                    Next

                    For i As Integer = 0 To vectcambioAporta.GetLength(1) - 1
                        mcBDA.AbrirBDA()
                        ' The three deletes clear exactly the EvalHid period: months from the
                        ' start month in the start year, months up to the end month in the end
                        ' year, and every whole year in between. For example, a series from month
                        ' 10 of 1990 to month 9 of 1995 deletes months 10 to 12 of 1990, months 1
                        ' to 9 of 1995 and all of 1991 to 1994.
                        mcBDA.InserSQL2("DELETE TAuxMensualHistor.CodEscenario, TAuxMensualHistor.CodElemento, TAuxMensualHistor.Annio, TAuxMensualHistor.Mes FROM TAuxMensualHistor WHERE (((TAuxMensualHistor.CodEscenario)=" & Escenario & ") AND ((TAuxMensualHistor.CodElemento)=" & CodElemAporta(i) & ") AND ((TAuxMensualHistor.Annio)=" & CInt(Val(MatrizAportaEvalHid(1, 0))) & ") AND ((TAuxMensualHistor.Mes)>=" & CInt(Val(MatrizAportaEvalHid(0, 0))) & "));")
                        mcBDA.InserSQL2("DELETE TAuxMensualHistor.CodEscenario, TAuxMensualHistor.CodElemento, TAuxMensualHistor.Annio, TAuxMensualHistor.Mes FROM TAuxMensualHistor WHERE (((TAuxMensualHistor.CodEscenario)=" & Escenario & ") AND ((TAuxMensualHistor.CodElemento)=" & CodElemAporta(i) & ") AND ((TAuxMensualHistor.Annio)=" & CInt(Val(MatrizAportaEvalHid(1, MatrizAportaEvalHid.GetLength(1) - 1))) & ") AND ((TAuxMensualHistor.Mes)<=" & CInt(Val(MatrizAportaEvalHid(0, MatrizAportaEvalHid.GetLength(1) - 1))) & "));")
                        ' Adding 1 to the year text converts it to a number, so "1990" + 1 gives
                        ' 1991 for the lower bound.
                        mcBDA.InserSQL2("DELETE TAuxMensualHistor.CodEscenario, TAuxMensualHistor.CodElemento, TAuxMensualHistor.Annio, TAuxMensualHistor.Mes FROM TAuxMensualHistor WHERE (((TAuxMensualHistor.CodEscenario)=" & Escenario & ") AND ((TAuxMensualHistor.CodElemento)=" & CodElemAporta(i) & ") AND ((TAuxMensualHistor.Annio)>=" & MatrizAportaEvalHid(1, 0) + 1 & " And (TAuxMensualHistor.Annio)<=" & MatrizAportaEvalHid(1, MatrizAportaEvalHid.GetLength(1) - 1) - 1 & "));")
                        mcBDA.CerrarBDA()
                    Next
                End If


                '--- infiltraciones
                If ExisteInfiltraEvalHid And numColumnaInfiltra > 0 Then
                    ReDim CodElemInfiltra(vectcambioInfiltra.GetLength(1) - 1)

                    For contador = 0 To CodElemInfiltra.Length - 1
                        CodElemInfiltra(contador) = CodElementos(vectcambioInfiltra(1, contador) - 1)
                    Next

                    For i As Integer = 0 To vectcambioInfiltra.GetLength(1) - 1
                        mcBDA.AbrirBDA()
                        ' Same three-part delete for the infiltration targets, sent through
                        ' InserSQL.
                        mcBDA.InserSQL("DELETE TAuxMensualHistor.CodEscenario, TAuxMensualHistor.CodElemento, TAuxMensualHistor.Annio, TAuxMensualHistor.Mes FROM TAuxMensualHistor WHERE (((TAuxMensualHistor.CodEscenario)=" & Escenario & ") AND ((TAuxMensualHistor.CodElemento)=" & CodElemInfiltra(i) & ") AND ((TAuxMensualHistor.Annio)=" & CInt(Val(MatrizInfiltraEvalHid(1, 0))) & ") AND ((TAuxMensualHistor.Mes)>=" & CInt(Val(MatrizInfiltraEvalHid(0, 0))) & "));")
                        mcBDA.InserSQL("DELETE TAuxMensualHistor.CodEscenario, TAuxMensualHistor.CodElemento, TAuxMensualHistor.Annio, TAuxMensualHistor.Mes FROM TAuxMensualHistor WHERE (((TAuxMensualHistor.CodEscenario)=" & Escenario & ") AND ((TAuxMensualHistor.CodElemento)=" & CodElemInfiltra(i) & ") AND ((TAuxMensualHistor.Annio)=" & CInt(Val(MatrizInfiltraEvalHid(1, MatrizInfiltraEvalHid.GetLength(1) - 1))) & ") AND ((TAuxMensualHistor.Mes)<=" & CInt(Val(MatrizInfiltraEvalHid(0, MatrizInfiltraEvalHid.GetLength(1) - 1))) & "));")
                        mcBDA.InserSQL("DELETE TAuxMensualHistor.CodEscenario, TAuxMensualHistor.CodElemento, TAuxMensualHistor.Annio, TAuxMensualHistor.Mes FROM TAuxMensualHistor WHERE (((TAuxMensualHistor.CodEscenario)=" & Escenario & ") AND ((TAuxMensualHistor.CodElemento)=" & CodElemInfiltra(i) & ") AND ((TAuxMensualHistor.Annio)>=" & MatrizInfiltraEvalHid(1, 0) + 1 & " And (TAuxMensualHistor.Annio)<=" & MatrizInfiltraEvalHid(1, MatrizInfiltraEvalHid.GetLength(1) - 1) - 1 & "));")
                        mcBDA.CerrarBDA()
                    Next
                End If

                Dim dtstAportaciones As New DataSet

                mcBDA.AbrirBDA()
                ' The table is loaded after the deletes, so the DataSet holds only the remaining
                ' rows, and the rows added below are new to it.
                dtstAportaciones = mcBDA.dtsetConsultaBD("SELECT * FROM TAuxMensualHistor", "TAuxMensualHistor")
                mcBDA.CerrarBDA()

                Dim mdrDataRow As DataRow

                If ExisteAportEvalHid And numAport > 0 Then
                    Console.WriteLine("Escribiendo aportaciones en la Base de Datos. Esto puede llevar unos minutos.")

                    For i As Integer = 0 To vectcambioAporta.GetLength(1) - 1
                        For j As Integer = 0 To MatrizAportaEvalHid.GetLength(1) - 1
                            mdrDataRow = dtstAportaciones.Tables("TAuxMensualHistor").NewRow
                            mdrDataRow("CodEscenario") = Escenario
                            mdrDataRow("CodElemento") = CodElemAporta(i)
                            mdrDataRow("Annio") = MatrizAportaEvalHid(1, j)
                            mdrDataRow("Mes") = MatrizAportaEvalHid(0, j)
                            ' Valor comes from the pair's source series column, using the same +1
                            ' offset as CambiaColumnas. Every EvalHid month is written, not only
                            ' those the Simges file covers.
                            mdrDataRow("Valor") = MatrizAportaEvalHid(vectcambioAporta(0, i) + 1, j)
                            ' TipoDato 202 is the same code used above to find the target
                            ' elements.
                            mdrDataRow("TipoDato") = 202
                            dtstAportaciones.Tables("TAuxMensualHistor").Rows.Add(mdrDataRow)
                        Next

                    Next
                End If

                If ExisteInfiltraEvalHid And numColumnaInfiltra > 0 Then
                    Console.WriteLine("Escribiendo infiltraciones (aportaciones) en la Base de Datos. Esto puede llevar unos minutos.")

                    For i As Integer = 0 To vectcambioInfiltra.GetLength(1) - 1
                        For j As Integer = 0 To MatrizInfiltraEvalHid.GetLength(1) - 1
                            mdrDataRow = dtstAportaciones.Tables("TAuxMensualHistor").NewRow
                            mdrDataRow("CodEscenario") = Escenario
                            mdrDataRow("CodElemento") = CodElemInfiltra(i)
                            mdrDataRow("Annio") = MatrizInfiltraEvalHid(1, j)
                            mdrDataRow("Mes") = MatrizInfiltraEvalHid(0, j)
                            ' Same row build as for inflows; the infiltration rows also carry
                            ' TipoDato 202.
                            mdrDataRow("Valor") = MatrizInfiltraEvalHid(vectcambioInfiltra(0, i) + 1, j)
                            mdrDataRow("TipoDato") = 202
                            dtstAportaciones.Tables("TAuxMensualHistor").Rows.Add(mdrDataRow)
                        Next

                    Next
                End If

                mcBDA.AbrirBDA()

                ' Sends all rows added above back to TAuxMensualHistor in one update, after the
                ' deletes have already been applied.
                mcBDA.dtsetUpdateBD("SELECT * FROM TAuxMensualHistor", "TAuxMensualHistor", dtstAportaciones)

                mcBDA.CerrarBDA()

                Using sw1 As New IO.StreamWriter("E2S_incidencias.sal", True, System.Text.Encoding.Default)
                    sw1.WriteLine("La sustitución de las aportaciones en la Base de Datos se ha realizado correctamente.")
                End Using

                correcto = True


            End If


        End If

        Return correcto

    End Function

End Module
