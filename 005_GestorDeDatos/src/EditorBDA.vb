Option Explicit On

Imports System.Data.OleDb
Public Class EditorBDA

    Private NomFile As String           'Ruta y Nombre del fichero Access
    Private Escenario As Integer        'Código del escenario de simulación
    Private MiConexion As OleDbConnection
    Private miCommand As New OleDbCommand
    Private msVersion As Single

    Public Property EscenarioProy() As Object
        Get
            EscenarioProy = Escenario
        End Get
        Set(ByVal aEscenario As Object)
            ' CInt throws for values that cannot be converted to Integer.
            Escenario = CInt(aEscenario)
        End Set
    End Property

    Sub New(ByVal Nom As String, ByVal esce As Integer)
        NomFile = Nom
        Escenario = esce
    End Sub

    Public Function AbrirBDA() As Boolean
        MiConexion = New OleDbConnection()
        MiConexion.ConnectionString = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=" & NomFile
        Try
            MiConexion.Open()
            ' Only a successful open binds miCommand to the new connection, and InserSQL2 depends
            ' on that binding.
            miCommand.Connection = MiConexion
        Catch ex As Exception
            ' Failure returns False instead of throwing, and the connection is left closed.
            Return False
        End Try
        Return True
    End Function

    Public Sub CerrarBDA()
        MiConexion.Close()
    End Sub

    Public Function sConsultaBD(ByVal asSQL As String, Optional ByVal aFiltraEsce As Boolean = False) As String
        Dim mdatatable As New DataTable()
        Dim myAdaptador As OleDbDataAdapter
        Dim mSQL As String

        If aFiltraEsce Then
            ' The filter is appended with " and", so asSQL must already end in a WHERE condition
            ' with no ORDER BY or GROUP BY after it.
            mSQL = asSQL & " and CodEscenario=" & Escenario
        Else
            mSQL = asSQL
        End If

        myAdaptador = New OleDbDataAdapter(mSQL, MiConexion)
        Try
            myAdaptador.Fill(mdatatable)
        Catch vError As Exception
            ' An error shows its message and returns Nothing, so it is never taken for a value.
            MsgBox(vError.Message)
            Return Nothing
        End Try
        '
        If mdatatable.Rows.Count = 0 Then
            ' No rows gives an empty string; otherwise only the first column of the first row is
            ' returned.
            Return ""
        Else
            Return mdatatable.Rows.Item(0).Item(0).ToString
        End If
    End Function

    Public Function dtsetConsultaBD(ByVal asSQL As String, ByVal tabla As String) As DataSet
        '
        Dim mdatset As New DataSet
        Dim myAdaptador As OleDbDataAdapter
        Dim mSQL As String
        '
        mSQL = asSQL
        '
        myAdaptador = New OleDbDataAdapter(mSQL, MiConexion)
        Try
            myAdaptador.Fill(mdatset, tabla)
            Return mdatset
        Catch myErr As Exception
            MsgBox(myErr.ToString)
            Return Nothing
        End Try

    End Function

    Public Function dtsetUpdateBD(ByVal asSQL As String, ByVal tabla As String, ByVal datset As DataSet) As Boolean
        '
        Dim mdatset As New DataSet
        Dim myAdaptador As OleDbDataAdapter
        Dim mSQL As String
        '
        mSQL = asSQL
        '
        myAdaptador = New OleDbDataAdapter(mSQL, MiConexion)
        ' The builder derives its commands from the SELECT in asSQL, which must read a single
        ' table; the brackets quote names with spaces or reserved words.
        Dim mCb As New OleDbCommandBuilder(myAdaptador)
        mCb.QuotePrefix = "["
        mCb.QuoteSuffix = "]"
        myAdaptador.InsertCommand = mCb.GetInsertCommand()
        myAdaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey
        Try
            myAdaptador.Update(datset.Tables(tabla))
            Return True
        Catch myErr As Exception
            MsgBox(myErr.ToString)
            Return False
        End Try
    End Function

    Public Function dtConsultaBD(ByVal asSQL As String, Optional ByVal aFiltraEsce As Boolean = False) As DataTable
        Dim mdatatable As New DataTable()
        Dim myAdaptador As OleDbDataAdapter
        Dim mSQL As String

        If aFiltraEsce Then
            ' Same rule as sConsultaBD: asSQL must already contain a WHERE clause.
            mSQL = asSQL & " and CodEscenario=" & Escenario
        Else
            mSQL = asSQL
        End If


        myAdaptador = New OleDbDataAdapter(mSQL, MiConexion)
        Try
            myAdaptador.Fill(mdatatable)
            Return mdatatable
        Catch vError As Exception
            MsgBox(vError.Message)
            Return Nothing
        End Try
    End Function

    Public Function InserSQL(ByVal asSQL As String) As Boolean
        'Crea conexión con el objeto OleDb
        Using myConnection As New OleDbConnection(MiConexion.ConnectionString)
            Dim mcommand As New OleDbCommand(asSQL)
            mcommand.Connection = myConnection
            Try
                myConnection.Open()
                mcommand.ExecuteNonQuery()
            Catch myErr As Exception
                MsgBox(myErr.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Using
        Return True
    End Function

    Public Function InserSQL2(ByVal asSQL As String) As Boolean
        Try
            ' The shared command on MiConexion is reused, so AbrirBDA must have succeeded first.
            miCommand.CommandText = asSQL
            miCommand.ExecuteNonQuery()
        Catch myErr As Exception
            MsgBox(myErr.Message, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    Public Function InserSQL2flush() As Boolean
        MiConexion.Close()
        MiConexion.Open()
        miCommand = New OleDbCommand()
        miCommand.Connection = MiConexion
        Return True
    End Function

    ''' <summary>
    ''' Lee de TAuxEscElem todos los elementos con un tipo y en algunos casos también con un destino
    ''' </summary>
    ''' <param name="codTipo">El tipo de elemento que se desea saber.</param>
    ''' <param name="aCodElemD">El código del nudo que sirve de destino. Sólo se usa con elementos lineales estando el parámetro por defecto si el elemento no es lineal</param>
    Public Function leerTipoEnTAuxEscElem(ByVal codTipo As Integer, Optional ByVal aCodElemD As Integer = -1) As DataTable
        Dim mdatatable As New DataTable()
        Dim myAdaptador As OleDbDataAdapter
        Dim mSQL As String
        mSQL = "SELECT * FROM TAuxEscElem WHERE CodEscenario=" & Escenario
        Select Case codTipo
            Case 40
                mSQL = mSQL & " AND CodTipoElem=" & codTipo
                ' The destination filter applies only to type 40, and only when aCodElemD is zero
                ' or more.
                If aCodElemD >= 0 Then
                    mSQL = mSQL & " AND NudoDestino=" & aCodElemD
                End If
            Case 110  'valvulas no de control
                mSQL = mSQL & " AND CodTipoElem>=110 AND CodTipoElem<=117"
            Case 10  'tipos de Centros de Control
                mSQL = mSQL & " AND CodTipoElem>=10 AND CodTipoElem<=12"
            Case 55	'Fugas.
                ' This case carries its own ORDER BY, so it is excluded from the NumUser ordering
                ' below.
                mSQL = mSQL & " AND CodTipoElem>=50 AND CodTipoElem<=54 ORDER BY CodTipoElem, NumUser"
            Case 100
                ' This replaces the whole query, so type 100 reads IndicAlarma rather than
                ' TAuxEscElem.
                mSQL = "Select * from IndicAlarma where CodEscenario=" & Escenario & " order by CodElemento"
            Case Else
                mSQL = mSQL & " AND CodTipoElem=" & codTipo
        End Select
        If codTipo <> 55 And codTipo <> 100 Then
            mSQL = mSQL & " ORDER BY NumUser"
        End If

        myAdaptador = New OleDbDataAdapter(mSQL, MiConexion)
        myAdaptador.Fill(mdatatable)
        Return mdatatable
    End Function


    Public Function ActualizaTabla(ByRef DT_Datos As DataTable, ByVal S_sqlBorrar As String, ByVal S_Codigo As String, ByVal S_sqlEscribe1 As String, ByVal S_Campos As String()) As Boolean
        'Actualiza la tabla DT_Datos en la tabla de la BBDD del mismo nombre.
        '1º.- Borra todos los datos de la tabla (S_sqlBorrar)
        'con los datos de la DataTable
        'S_Codigo lleva el nombre del campo clave
        'S_sqlEscribe1 contiene la instruccion para 
        'escribir los datos combinada con el siguiente
        'bucles. S_sqlEscribe1 sólo es válida hasta el primer Campo 

        Dim S_sqlEscribe As String = ""
        Dim B_Correcto As Boolean = True
        Dim S_Error As String = CStr(0)
        Dim n_Cod() As Integer
        Dim I_Max As Integer
        Dim I_Pos As Integer = 0
        Dim i_Dev As Integer = 1
        ReDim n_Cod(DT_Datos.Rows.Count - 1)
        ActualizaTabla = True

        'Actualizar todos los datos de la Tabla
        For Each DR_Fila As DataRow In DT_Datos.Rows
            Try
                ' Codes that are null or not convertible to Integer are marked -1 as missing, and
                ' a stored -1 is treated the same way.
                n_Cod(I_Pos) = CType(DR_Fila.Item(S_Codigo), Integer)
            Catch ex As Exception
                n_Cod(I_Pos) = -1
            End Try
            I_Pos = I_Pos + 1
        Next
        'calcula el máximo código actual
        I_Max = 0
        ' The maximum starts at 0, so when no row has a code the new ones start at 1.
        For I_Pos = 0 To DT_Datos.Rows.Count - 1
            If n_Cod(I_Pos) > I_Max Then I_Max = n_Cod(I_Pos)
        Next

        'Anyade los valores en los que no hay código
        For I_Pos = 0 To DT_Datos.Rows.Count - 1
            ' Missing codes continue after the maximum in row order, so codes 3, missing, 7,
            ' missing become 3, 8, 7, 9.
            If n_Cod(I_Pos) = -1 Then
                n_Cod(I_Pos) = I_Max + i_Dev
                i_Dev = i_Dev + 1
            End If
        Next
        'Se anyaden los valores al datatable,
        'Si el campo ya tiene código lo dejamos tal cual,
        'Si no lo tiene le ponemos el máximo hasta ahora leído en DTDatos.
        'Estos nuevos valores los añadimos al final
        I_Pos = 0
        For Each DR_Fila As DataRow In DT_Datos.Rows
            ' The assigned codes are written back into DT_Datos, which the caller sees through
            ' ByRef.
            DR_Fila.Item(S_Codigo) = n_Cod(I_Pos)
            I_Pos = I_Pos + 1
        Next

        'Direcciones a columna existentes? Debe haber al menos 1 campo
        For Each DR_Fila As DataRow In DT_Datos.Rows
            ' All rows are checked before the delete below, so a False return leaves the database
            ' table unchanged.
            For I_Pos = 0 To S_Campos.Length - 1
                Dim MType As Type = DT_Datos.Columns(S_Campos(I_Pos)).DataType
                If MType.Name = "String" Then
                    ' A null text field also gives length 0 here, so every listed text field must
                    ' be filled.
                    If DR_Fila.Item(S_Campos(I_Pos)).ToString.Length = 0 Then
                        ActualizaTabla = False
                        Exit Function
                    End If
                Else
                    Try
                        ' Non-text fields may be null; otherwise they must convert to Double.
                        If DR_Fila.Item(S_Campos(I_Pos)).GetType Is System.Type.GetType("System.DBNull") Then
                        Else
                            Dim aux As Double = CDbl(DR_Fila.Item(S_Campos(I_Pos)))
                        End If
                    Catch ex As Exception
                        ActualizaTabla = False
                        Exit Function
                    End Try
                End If
            Next
        Next


        'Actualiza el Fichero con los nuevo Datos
        With Me
            'SQL1 Borrar la Tabla
            B_Correcto = .AbrirBDA()
            ' The delete runs on its own connection, while the inserts go through the shared
            ' connection reopened below. A failed open or delete writes nothing and returns False.
            If B_Correcto Then B_Correcto = .InserSQL(S_sqlBorrar)
            Call .CerrarBDA()
            If Not B_Correcto Then
                ActualizaTabla = False
                Exit Function
            End If

            If Not .AbrirBDA() Then
                ActualizaTabla = False
                Exit Function
            End If
            For Each dr As DataRow In DT_Datos.Rows
                ' S_sqlEscribe1 must end right before the first value (for example up to "VALUES
                ' ("), because values follow in S_Campos order and " )" is appended at the end.
                S_sqlEscribe = S_sqlEscribe1
                'Siguiente Campo
                Dim MType As Type = DT_Datos.Columns(S_Campos(0)).DataType
                If MType.Name = "String" Then
                    ' Single quotes are doubled so that text values stay inside their SQL literal.
                    S_sqlEscribe = S_sqlEscribe & "'" & (dr.Item(S_Campos(0)).ToString.Replace("'", "''")) & "'"
                Else
                    If dr.Item(S_Campos(0)).GetType Is System.Type.GetType("System.DBNull") Then
                        S_sqlEscribe = S_sqlEscribe + "Null"
                    Else
                        S_sqlEscribe = S_sqlEscribe & Convert.ToString(dr.Item(S_Campos(0)), Globalization.CultureInfo.InvariantCulture)
                    End If
                End If
                For I_Pos = 1 To S_Campos.Length - 1
                    'Siguiente Campo
                    MType = DT_Datos.Columns(S_Campos(I_Pos)).DataType
                    If MType.Name = "String" Then
                        S_sqlEscribe = S_sqlEscribe & ", '" & (dr.Item(S_Campos(I_Pos)).ToString.Replace("'", "''")) & "'"
                    Else
                        If dr.Item(S_Campos(I_Pos)).GetType Is System.Type.GetType("System.DBNull") Then
                            S_sqlEscribe = S_sqlEscribe + ", " + "Null"
                        Else
                            S_sqlEscribe = S_sqlEscribe & ", " & Convert.ToString(dr.Item(S_Campos(I_Pos)), Globalization.CultureInfo.InvariantCulture)
                        End If
                    End If
                Next
                S_sqlEscribe = S_sqlEscribe + " )"
                ' Each row is inserted on its own; a failing row shows a message, the loop
                ' continues with the next one and False is returned.
                B_Correcto = .InserSQL2(S_sqlEscribe)
                If Not B_Correcto Then ActualizaTabla = False
                S_Error = S_Error + 1
            Next

            Call .CerrarBDA()
        End With

    End Function 'ActualizaTabla

    Friend Function DameTablasBD() As DataTable
        Dim oDT_Sch As DataTable = Nothing

        AbrirBDA()
        Using MiConexion2 As New OleDbConnection(MiConexion.ConnectionString)
            Try
                MiConexion2.Open()
                ' With no restrictions this lists every table type, including system tables and
                ' views; the TABLE_TYPE column tells them apart.
                oDT_Sch = MiConexion2.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                CerrarBDA()
                Return Nothing
            End Try
        End Using
        CerrarBDA()

        Return oDT_Sch
    End Function

End Class
