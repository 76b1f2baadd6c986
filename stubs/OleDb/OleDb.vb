' Stand-in for the Jet OLE DB provider (Provider=Microsoft.Jet.OLEDB.4.0), a host that can't run
' here: the System.Data.OleDb members that EditorBDA uses, compiled into GestorDeDatos as Friend
' classes, handing the work to SQLite through Mono.Data.Sqlite. A database file that the code
' names (.mdb, bdDALVOLOR.0, ...) is an SQLite file. The SQL that the code sends stays as written;
' its Jet forms are rewritten for SQLite here, and the Jet text import
' (SELECT * INTO [T] FROM [Text;Database=<dir>].[<file>], with the schema.ini of <dir>) is read here.
Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection
        Private Cadena As String

        Sub New(Optional ByVal aConnectionString As String = Nothing)
            If aConnectionString IsNot Nothing Then ConnectionString = aConnectionString
        End Sub

        ''' <summary>Jet's "Provider=...;Data Source=file" names an SQLite file that must exist.</summary>
        Property ConnectionString As String
            Get
                Return Cadena
            End Get
            Set(ByVal value As String)
                Cadena = value
                Dim archivo As String = Regex.Match(value, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
                Sqlite = New SqliteConnection("Data Source=" & JetSql.Ruta(archivo) & ";FailIfMissing=True")
            End Set
        End Property

        Sub Open()
            Try
                Sqlite.Open()
            Catch ex As Exception
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Sub

        Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>The table listing: TABLE_NAME and TABLE_TYPE (TABLE, VIEW, SYSTEM TABLE).</summary>
        Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim tablas As New DataTable
            ' Both arguments are ignored, so every table and view comes back with only these two
            ' columns. The OLE DB provider instead filters by the restrictions (a TABLE_TYPE of
            ' "TABLE" leaves views and system tables out) and also returns catalog, schema,
            ' description and date columns.
            Using adaptador As New SqliteDataAdapter("SELECT name AS TABLE_NAME, CASE WHEN type = 'view' THEN 'VIEW' WHEN name LIKE 'sqlite!_%' ESCAPE '!' THEN 'SYSTEM TABLE' ELSE 'TABLE' END AS TABLE_TYPE FROM sqlite_master WHERE type IN ('table', 'view')", Sqlite)
                adaptador.Fill(tablas)
            End Using
            Return tablas
        End Function
    End Class

    Friend NotInheritable Class OleDbSchemaGuid
        ''' <summary>
        ''' This is a new random Guid on each run, unlike OLE DB's fixed Tables GUID, and nothing in
        ''' this stub compares it.
        ''' </summary>
        Friend Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Friend Class OleDbException
        Inherits Global.System.Data.Common.DbException

        Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Friend Class OleDbCommand
        Friend Property CommandText As String
        Friend Property Connection As OleDbConnection

        Sub New(Optional ByVal aCommandText As String = "")
            CommandText = aCommandText
        End Sub

        Function ExecuteNonQuery() As Integer
            Dim importa As Match = JetSql.ImportaTexto.Match(CommandText)
            ' A command with no Connection fails here with a NullReferenceException, where the
            ' real OleDbCommand throws InvalidOperationException.
            If importa.Success Then Return JetSql.ImportarTexto(importa, Connection.Sqlite)
            Using orden As New SqliteCommand(JetSql.ASqlite(CommandText), Connection.Sqlite)
                Return orden.ExecuteNonQuery()
            End Using
        End Function
    End Class

    ''' <summary>Fill runs any statement, so an UPDATE or DELETE sent through it runs too.</summary>
    Friend Class OleDbDataAdapter
        Friend ReadOnly Sqlite As SqliteDataAdapter

        Sub New(ByVal aSQL As String, ByVal aConexion As OleDbConnection)
            Sqlite = New SqliteDataAdapter(JetSql.ASqlite(aSQL), aConexion.Sqlite)
        End Sub

        ''' <summary>
        ''' Typed as SqliteCommand, where the real property takes an OleDbCommand; callers assign
        ''' what GetInsertCommand below returns.
        ''' </summary>
        Property InsertCommand As SqliteCommand
            Get
                Return Sqlite.InsertCommand
            End Get
            Set(ByVal value As SqliteCommand)
                Sqlite.InsertCommand = value
            End Set
        End Property

        Property MissingSchemaAction As Global.System.Data.MissingSchemaAction
            Get
                Return Sqlite.MissingSchemaAction
            End Get
            Set(ByVal value As Global.System.Data.MissingSchemaAction)
                Sqlite.MissingSchemaAction = value
            End Set
        End Property

        Function Fill(ByVal tabla As DataTable) As Integer
            Return Sqlite.Fill(tabla)
        End Function

        Function Fill(ByVal datos As DataSet, ByVal tabla As String) As Integer
            Return Sqlite.Fill(datos, tabla)
        End Function

        Function Update(ByVal tabla As DataTable) As Integer
            Return Sqlite.Update(tabla)
        End Function
    End Class

    Friend Class OleDbCommandBuilder
        Private ReadOnly Sqlite As SqliteCommandBuilder

        Sub New(ByVal aAdaptador As OleDbDataAdapter)
            Sqlite = New SqliteCommandBuilder(aAdaptador.Sqlite)
        End Sub

        Property QuotePrefix As String
            Get
                Return Sqlite.QuotePrefix
            End Get
            Set(ByVal value As String)
                Sqlite.QuotePrefix = value
            End Set
        End Property

        Property QuoteSuffix As String
            Get
                Return Sqlite.QuoteSuffix
            End Get
            Set(ByVal value As String)
                Sqlite.QuoteSuffix = value
            End Set
        End Property

        Function GetInsertCommand() As SqliteCommand
            Return Sqlite.GetInsertCommand()
        End Function
    End Class

    ''' <summary>The Jet SQL forms of the suite, rewritten for SQLite.</summary>
    Friend NotInheritable Class JetSql
        Private Const Opciones As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        Friend Shared ReadOnly ImportaTexto As New Regex("^\s*SELECT\s+\*\s+INTO\s+\[?([^\]\s]+)\]?\s+FROM\s+\[Text;Database=([^;\]]*)[^\]]*\]\.\[([^\]]+)\]", Opciones)

        ''' <summary>SQLite opens files outside MONO_IOMAP, so the "\" of the code's paths becomes "/".</summary>
        Friend Shared Function Ruta(ByVal archivo As String) As String
            Return If(IO.Path.DirectorySeparatorChar = "/"c, archivo.Replace("\"c, "/"c), archivo)
        End Function

        Friend Shared Function ASqlite(ByVal sql As String) As String
            ' Literals are set aside first, so that no rule looks inside them; a "..." literal
            ' comes back as '...'. [names] stay as they are, since SQLite reads them too.
            Dim literales As New List(Of String)
            Dim s As String = Regex.Replace(sql, "\[[^\]]*\]|'(?:[^']|'')*'|""(?:[^""]|"""")*""",
                Function(m)
                    If m.Value.StartsWith("[") Then Return m.Value
                    literales.Add(If(m.Value.StartsWith("'"), m.Value, "'" & m.Value.Substring(1, m.Value.Length - 2).Replace("""""", """").Replace("'", "''") & "'"))
                    Return ChrW(1) & (literales.Count - 1) & ChrW(1)
                End Function).Trim().TrimEnd(";"c)
            ' DELETE T.*[, B.c] FROM T [JOIN ...] WHERE ...: the rows of T that the FROM and WHERE find.
            s = Regex.Replace(s, "^\s*DELETE\s+(?!FROM\b)\[?(\w+)\]?\..*?\s+FROM\s+(.*)$", "DELETE FROM $1 WHERE rowid IN (SELECT $1.rowid FROM $2)", Opciones)
            ' SELECT DISTINCTROW T.c ... : each row of T once.
            s = Regex.Replace(s, "^\s*SELECT\s+DISTINCTROW\s+((\w+)\..*?)\s+FROM\s+(.*)$", "SELECT $1 FROM $2 WHERE $2.rowid IN (SELECT $2.rowid FROM $3)", Opciones)
            ' UPDATE T [JOIN ...] SET T.c = v WHERE ...: SET names no table, and a join finds the rows.
            s = Regex.Replace(s, "^\s*UPDATE\s+(.+?)\s+SET\s+(.*?)(\s+WHERE\s+.*)?$",
                Function(m)
                    Dim tabla As String = m.Groups(1).Value
                    Dim junta As Boolean = Regex.IsMatch(tabla, "\sJOIN\s", Opciones)
                    Dim destino As String = If(junta, Regex.Match(tabla, "\w+").Value, tabla)
                    Dim cambios As String = "UPDATE " & destino & " SET " & Regex.Replace(m.Groups(2).Value, "\b[A-Za-z_]\w*\.(?=\[?\w+\]?\s*=)", "")
                    Return If(junta, cambios & " WHERE rowid IN (SELECT " & destino & ".rowid FROM " & tabla & m.Groups(3).Value & ")", cambios & m.Groups(3).Value)
                End Function, Opciones)
            Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(1), Function(m) literales(CInt(m.Groups(1).Value)))
        End Function

        ''' <summary>
        ''' The Jet text import: reads &lt;file&gt; with the [&lt;file&gt;] section of schema.ini
        ''' (Format=Delimited(x), ColNameHeader, DecimalSymbol, ColN="Name" Type) into a new table.
        ''' </summary>
        Friend Shared Function ImportarTexto(ByVal m As Match, ByVal conexion As SqliteConnection) As Integer
            Dim carpeta As String = Ruta(m.Groups(2).Value)
            Dim claves As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim seccion As String = ""
            If IO.File.Exists(IO.Path.Combine(carpeta, "schema.ini")) Then
                For Each linea As String In IO.File.ReadAllLines(IO.Path.Combine(carpeta, "schema.ini"), Text.Encoding.Default)
                    If linea.Trim().StartsWith("[") Then
                        seccion = linea.Trim().Trim("["c, "]"c)
                    ElseIf linea.Contains("=") AndAlso String.Equals(seccion, m.Groups(3).Value, StringComparison.OrdinalIgnoreCase) Then
                        claves(linea.Substring(0, linea.IndexOf("="c)).Trim()) = linea.Substring(linea.IndexOf("="c) + 1).Trim()
                    End If
                Next
            End If
            Dim formato As String = If(claves.ContainsKey("Format"), claves("Format"), "CSVDelimited")
            Dim separador As String = If(formato.StartsWith("Delimited(", StringComparison.OrdinalIgnoreCase), formato.Substring(10, formato.Length - 11), If(formato.StartsWith("Tab", StringComparison.OrdinalIgnoreCase), vbTab, ","))
            Dim decimales As String = If(claves.ContainsKey("DecimalSymbol"), claves("DecimalSymbol"), Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Dim lineas As New List(Of String)(IO.File.ReadAllLines(IO.Path.Combine(carpeta, m.Groups(3).Value), Text.Encoding.Default))
            lineas.RemoveAll(Function(l) l.Trim() = "")
            Dim nombres As New List(Of String)
            Dim tipos As New List(Of String)
            While claves.ContainsKey("Col" & (nombres.Count + 1))
                Dim definicion As String = claves("Col" & (nombres.Count + 1))
                nombres.Add(definicion.Substring(0, definicion.LastIndexOf(" "c)).Trim().Trim(""""c))
                tipos.Add(definicion.Substring(definicion.LastIndexOf(" "c) + 1))
            End While
            If Not claves.ContainsKey("ColNameHeader") OrElse CBool(claves("ColNameHeader")) Then
                If nombres.Count = 0 Then
                    For Each nombre As String In lineas(0).Split(New String() {separador}, StringSplitOptions.None)
                        nombres.Add(nombre.Trim().Trim(""""c))
                        tipos.Add("")
                    Next
                End If
                lineas.RemoveAt(0)
            End If
            Dim columnas As New List(Of String)
            For i As Integer = 0 To nombres.Count - 1
                ' Only Text and DateTime get a declared column type, so Jet's other schema.ini
                ' types (Long, Double, Currency and so on) give an untyped SQLite column, where
                ' Jet creates a typed one.
                columnas.Add("[" & nombres(i) & "] " & If(tipos(i).ToLower() = "text", "TEXT", If(tipos(i).ToLower() = "datetime", "DATETIME", "")))
            Next
            Using transaccion As SqliteTransaction = conexion.BeginTransaction()
                Using crea As New SqliteCommand("CREATE TABLE [" & m.Groups(1).Value & "] (" & String.Join(", ", columnas) & ")", conexion)
                    crea.ExecuteNonQuery()
                End Using
                Using inserta As New SqliteCommand("INSERT INTO [" & m.Groups(1).Value & "] VALUES (" & String.Join(", ", nombres.Select(Function(n, i) "@c" & i)) & ")", conexion)
                    For Each linea As String In lineas
                        ' Fields are cut at every separator, inside quotes too, unlike Jet's text
                        ' driver, which keeps whole a quoted field that holds the separator.
                        Dim campos() As String = linea.Split(New String() {separador}, StringSplitOptions.None)
                        inserta.Parameters.Clear()
                        For i As Integer = 0 To nombres.Count - 1
                            Dim campo As String = If(i < campos.Length, campos(i).Trim().Trim(""""c), "")
                            Dim numero As Double
                            Dim valor As Object = campo
                            If campo = "" Then
                                valor = DBNull.Value
                            ElseIf tipos(i).ToLower() = "datetime" Then
                                valor = Date.Parse(campo)
                            ElseIf tipos(i).ToLower() <> "text" AndAlso Double.TryParse(campo.Replace(decimales, "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, numero) Then
                                valor = numero
                            End If
                            inserta.Parameters.AddWithValue("@c" & i, valor)
                        Next
                        inserta.ExecuteNonQuery()
                    Next
                End Using
                transaccion.Commit()
            End Using
            Return lineas.Count
        End Function
    End Class

End Namespace
