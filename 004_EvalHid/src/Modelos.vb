''' <summary>
''' Lets the user attach model types to basins and detach them, keeping two list boxes in step with
''' the database. Loading fills the model combo from APO_TIPO_MODELO and the filter combo from
''' APO_PUNTOS_DESAGUE. Choosing a model calls MirarModelo, which sets the shared fields NumElegido,
''' CodigoElegido and TipModeloActual from the matching Dt_Model row, and then refills the
''' unassigned and assigned lists. A model type of 0 works on TIPO_MODELO_CUENCA, where Null means
''' unassigned; any other type works on TIPO_MODELO_NIEVE, where 0 means unassigned. The arrow
''' buttons move selected names between the lists and write each change through AsignarModParamVD or
''' DesAsignarModParamVD.
''' </summary>
Public Class Modelos
    ''' <summary>
    ''' Combo index of the chosen model, or -1 when none is chosen; only MirarModelo sets it.
    ''' </summary>
    Dim NumElegido As Integer
    ''' <summary>
    ''' Model code read from the first column of the chosen Dt_Model row; keeps its previous value
    ''' when no model is chosen.
    ''' </summary>
    Dim CodigoElegido As Integer
    ''' <summary>
    ''' Model type from the third column of the chosen row; 0 selects the basin-model columns,
    ''' anything else the snow-model columns.
    ''' </summary>
    Dim TipModeloActual As Integer
    ''' <summary>
    ''' Rows are loaded in the same order as the combo items, so a combo index is also a row index
    ''' into this table.
    ''' </summary>
    Dim Dt_Model As DataTable
    ''' <summary>
    ''' Public tables overwritten by every refresh of the matching list; their row order matches the
    ''' list items.
    ''' </summary>
    Public Dt_CuencasSinModelo As DataTable
    Public Dt_CuencasConModelo As DataTable

    Private Sub Modelos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Cont As Integer
        Dim Sql As String
        Dim DtFiltro As DataTable

        LB_Cuencas_Sin.Items.Clear()
        LB_Cuencas_Con.Items.Clear()

        Cont = 0
        CB_NomModel2.Items.Clear()

        ' Ordering by type then code fixes the row order that MirarModelo relies on when it maps
        ' the combo index back to a row.
        Dt_Model = Form1.mcBDA.dtConsultaBD("SELECT APO_TIPO_MODELO.* FROM APO_TIPO_MODELO ORDER BY APO_TIPO_MODELO.TIPO_MODELO, APO_TIPO_MODELO.CODIGO_TIPO_MODELO;", False)
        For Each Fila As DataRow In Dt_Model.Rows
            ' Inserting at Cont is the same as appending here, since Cont starts at 0 and the
            ' combo was just cleared.
            CB_NomModel2.Items.Insert(Cont, Fila.Item("NOMBRE_TIPO_MODELO"))
            Cont = Cont + 1
        Next
        '
        'Introducimos las opciones de los puntos de desagüe
        '
        CB_Filtro.Items.Clear()
        ' "Sin Filtro" sits at index 0 and is matched by text in CB_Filtro_SelectedIndexChanged,
        ' so the point names start at index 1.
        CB_Filtro.Items.Add("Sin Filtro")
        Cont = 1
        Sql = "SELECT APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE;"
        DtFiltro = Form1.mcBDA.dtConsultaBD(Sql, False)
        For Each Fila As DataRow In DtFiltro.Rows
            CB_Filtro.Items.Insert(Cont, Fila.Item("Nombre_puntos_desague"))
            Cont = Cont + 1
        Next
        ' Selecting index 0 raises CB_Filtro_SelectedIndexChanged; with no model chosen yet
        ' NumElegido is -1 and that handler leaves the lists empty.
        CB_Filtro.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Refills the left list with every basin whose TIPO_MODELO_CUENCA is Null, ignoring the
    ''' outfall filter; used when the chosen model type is 0.
    ''' </summary>
    Public Sub CreaDT_Sin()
        Dim Sql As String
        Dim Cont As Integer
        LB_Cuencas_Sin.Items.Clear()

        Sql = "SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA) Is Null)) ORDER BY TAuxEscElem.CodElemento;"
        Dt_CuencasSinModelo = Form1.mcBDA.dtConsultaBD(Sql, False)
        '
        'Actualizamos LB_Cuencas_Sin
        ' 
        Cont = 0
        For Each Fila As DataRow In Dt_CuencasSinModelo.Rows
            LB_Cuencas_Sin.Items.Insert(Cont, Fila.Item("NomElem"))
            Cont = Cont + 1
        Next
    End Sub
    ''' <summary>
    ''' Same as CreaDT_Sin but for snow models, where an unassigned basin has TIPO_MODELO_NIEVE
    ''' equal to 0 rather than Null.
    ''' </summary>
    Public Sub CreaDT_SinNieve()
        Dim Sql As String
        Dim Cont As Integer
        LB_Cuencas_Sin.Items.Clear()

        Sql = "SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)=0)) ORDER BY TAuxEscElem.CodElemento;"
        Dt_CuencasSinModelo = Form1.mcBDA.dtConsultaBD(Sql, False)
        '
        'Actualizamos LB_Cuencas_Sin
        '
        Cont = 0
        For Each Fila As DataRow In Dt_CuencasSinModelo.Rows
            LB_Cuencas_Sin.Items.Insert(Cont, Fila.Item("NomElem"))
            Cont = Cont + 1
        Next
    End Sub
    ''' <summary>
    ''' Reads the combo selection into the shared fields; callers check NumElegido afterwards
    ''' because CodigoElegido and TipModeloActual are left unchanged when nothing is selected. For
    ''' example, combo index 2 takes code and type from Dt_Model.Rows(2).
    ''' </summary>
    Public Sub MirarModelo()
        NumElegido = CB_NomModel2.SelectedIndex
        If NumElegido <> -1 Then
            CodigoElegido = CInt(Dt_Model.Rows(NumElegido).Item(0))
            TipModeloActual = CInt(Dt_Model.Rows(NumElegido).Item(2))
        End If
    End Sub
    ''' <summary>
    ''' Assigns a model to the basin named NomCuencSelec and seeds its defaults. For example, code 3
    ''' with tipoModelo 1 sets TIPO_MODELO_NIEVE to 3, and if APO_DEF_PARAMETROS holds four rows for
    ''' code 3 and type 1, four APO_PARAMETROS rows tagged with type 1 are inserted.
    ''' </summary>
    Public Sub AsignarModParamVD(ByVal NomCuencSelec As String, ByVal ModeloElegido As Integer, ByVal tipoModelo As Integer)
        Dim Sql As String
        Dim Cod_Cuenca As Integer
        Dim DtCodigoCuenca As DataTable
        Dim Sql_insert As String
        Dim DtDefectoParam As DataTable
        Dim DtDefectoVE As DataTable

        Form1.mcBDA.AbrirBDA()
        ' The basin is found by its display name; doubling single quotes keeps a name containing
        ' an apostrophe from ending the SQL literal early.
        Sql = "SELECT  TAuxEscElem.CodElemento FROM(TAuxEscElem) WHERE (((TAuxEscElem.NomElem)='" & Replace(NomCuencSelec, "'", "''") & "'));"
        DtCodigoCuenca = Form1.mcBDA.dtConsultaBD(Sql, False)
        ' If several elements share the name, the last row's code wins; if none match, Cod_Cuenca
        ' stays 0.
        For Each Fila As DataRow In DtCodigoCuenca.Rows
            Cod_Cuenca = CInt(Fila.Item("CodElemento"))
        Next
        ''
        ''Actualizamos APO_Cuencas
        '' 
        If tipoModelo = 0 Then
            Sql = "UPDATE APO_CUENCAS SET APO_CUENCAS.TIPO_MODELO_CUENCA = " & ModeloElegido & " WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & Cod_Cuenca & "));"
        Else
            Sql = "UPDATE APO_CUENCAS SET APO_CUENCAS.TIPO_MODELO_NIEVE = " & ModeloElegido & " WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & Cod_Cuenca & "));"
        End If
        Form1.mcBDA.InserSQL(Sql)
        ''
        ''Actualizamos APO_PARAMETROS
        ''
        Sql_insert = ""
        DtDefectoParam = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_PARAMETROS.* FROM APO_DEF_PARAMETROS WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & ModeloElegido & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=" & tipoModelo & "));", False)
        ' One INSERT per default row; the default value goes through FuncionesEspeciales.NumeroSQL
        ' before being concatenated into the statement.
        For Each Fila As DataRow In DtDefectoParam.Rows
            Sql_insert = "INSERT INTO APO_PARAMETROS(CODIGO_CUENCA, CODIGO_PARAMETRO, VALOR_PARAMETRO, TIPO_MODELO) VALUES "
            Sql_insert = Sql_insert & "(" & Cod_Cuenca & ", " & Fila.Item("CODIGO_PARAMETRO") & " ," & FuncionesEspeciales.NumeroSQL(Fila.Item("VALORES_DEFECTO")) & " ," & tipoModelo & ")"
            Form1.mcBDA.InserSQL2(Sql_insert)
        Next
        ''
        ''Actualizamos APO_VAR_ESTADO 
        ''
        DtDefectoVE = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_VAR_ESTADO.* FROM APO_DEF_VAR_ESTADO WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & ModeloElegido & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=" & tipoModelo & "));", False)
        ' Same pattern for state variables, filtered by the same model code and type as the
        ' parameters.
        For Each Fila As DataRow In DtDefectoVE.Rows
            Sql_insert = "INSERT INTO APO_VAR_ESTADO(CODIGO_CUENCA, CODIGO_VARIABLE_ESTADO, VALOR_VARIABLE_ESTADO, TIPO_MODELO) VALUES "
            Sql_insert = Sql_insert & "(" & Cod_Cuenca & ", " & Fila.Item("CODIGO_VARIABLE_ESTADO") & " ," & FuncionesEspeciales.NumeroSQL(Fila.Item("VALORES_DEFECTO")) & " ," & tipoModelo & ")"
            Form1.mcBDA.InserSQL2(Sql_insert)
        Next

        Form1.mcBDA.CerrarBDA()
    End Sub
    ''' <summary>
    ''' Reverses AsignarModParamVD for one basin: resets the model column to its unassigned marker
    ''' and deletes only the parameter and state rows of this model type, so rows of the other type
    ''' stay.
    ''' </summary>
    Public Sub DesAsignarModParamVD(ByVal NomCuencSelec As String, ByVal tipoModelo As Integer)
        Dim Sql As String
        Dim Cod_Cuenca As Integer
        Dim DtCodigoCuenca As DataTable

        Form1.mcBDA.AbrirBDA()
        Sql = "SELECT  TAuxEscElem.CodElemento FROM(TAuxEscElem) WHERE (((TAuxEscElem.NomElem)='" & Replace(NomCuencSelec, "'", "''") & "'));"
        DtCodigoCuenca = Form1.mcBDA.dtConsultaBD(Sql, False)
        For Each Fila As DataRow In DtCodigoCuenca.Rows
            Cod_Cuenca = CInt(Fila.Item("CodElemento"))
        Next
        ''
        ''Actualizamos APO_Cuencas
        '' 
        If tipoModelo = 0 Then
            Sql = "UPDATE APO_CUENCAS SET APO_CUENCAS.TIPO_MODELO_CUENCA = Null WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & Cod_Cuenca & "));"
        Else
            Sql = "UPDATE APO_CUENCAS SET APO_CUENCAS.TIPO_MODELO_NIEVE = 0 WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & Cod_Cuenca & "));"
        End If
        Form1.mcBDA.InserSQL(Sql)
        ''
        ''Actualizamos APO_PARAMETROS Y APO_VAR_ESTADO 
        ''
        Sql = "DELETE APO_PARAMETROS.* FROM APO_PARAMETROS WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & Cod_Cuenca & ") AND ((APO_PARAMETROS.TIPO_MODELO)=" & tipoModelo & "));"
        ' The DELETE statements are sent through the query method rather than InserSQL, and its
        ' returned table is discarded.
        Form1.mcBDA.dtConsultaBD(Sql, False)
        Sql = "DELETE APO_VAR_ESTADO.* FROM APO_VAR_ESTADO WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & Cod_Cuenca & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=" & tipoModelo & "));"
        Form1.mcBDA.dtConsultaBD(Sql, False)

        Form1.mcBDA.CerrarBDA()
    End Sub

    ''' <summary>
    ''' Rebuilds both lists for the newly chosen model: the left one with all unassigned basins of
    ''' its type, the right one with basins whose model column equals CodigoElegido.
    ''' </summary>
    Private Sub CB_NomModel2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CB_NomModel2.SelectedIndexChanged
        Dim Sql As String
        Dim Cont As Integer
        MirarModelo()

        If NumElegido <> -1 Then
            If TipModeloActual = 0 Then
                CreaDT_Sin()
            Else
                CreaDT_SinNieve()
            End If
            LB_Cuencas_Con.Items.Clear()

            ' Only NomElem is read from the result, so the two queries differ in effect only by
            ' the column tested.
            If TipModeloActual = 0 Then
                Sql = "SELECT TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA)=" & CodigoElegido & ")) ORDER BY TAuxEscElem.CodElemento;"
                Dt_CuencasConModelo = Form1.mcBDA.dtConsultaBD(Sql, False)
            Else
                Sql = "SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)=" & CodigoElegido & ")) ORDER BY TAuxEscElem.CodElemento;"
                Dt_CuencasConModelo = Form1.mcBDA.dtConsultaBD(Sql, False)
            End If
            '
            'Actualizamos LB_Cuencas_Con
            '
            Cont = 0
            For Each Fila As DataRow In Dt_CuencasConModelo.Rows
                LB_Cuencas_Con.Items.Insert(Cont, Fila.Item("NomElem"))
                Cont = Cont + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Moves each selected basin from the left list to the right one and assigns the current model
    ''' to it in the database.
    ''' </summary>
    Private Sub BT_Right_Click(sender As System.Object, e As System.EventArgs) Handles BT_Right.Click
        Dim j As Integer
        Dim ModeloElegido As Integer
        Dim tipoModelo As Integer
        Dim CuencaAlBuscar As String

        ' j is never incremented, so the loop always handles SelectedItems(0) and ends only once
        ' removing each processed item brings SelectedItems.Count to 0.
        j = 0

        If CB_NomModel2.SelectedIndex = -1 Then
            MsgBox(My.Resources.SelecModelo)

        Else
            If LB_Cuencas_Sin.SelectedIndex <> -1 Then
                ' Refreshes CodigoElegido and TipModeloActual from the combo so the database write
                ' uses the model currently shown.
                MirarModelo()
                'loop through listbox1 while the selected items count is less than the increasing counter j 
                While j < LB_Cuencas_Sin.SelectedItems.Count
                    'addd all the SelectedItems of listbox1 into the listbox2 
                    LB_Cuencas_Con.Items.Add(LB_Cuencas_Sin.SelectedItems(j))
                    '
                    ModeloElegido = CodigoElegido
                    tipoModelo = TipModeloActual
                    ' Only the display name is passed on; AsignarModParamVD looks the basin code
                    ' up again from it.
                    CuencaAlBuscar = LB_Cuencas_Sin.SelectedItems(j).ToString
                    '
                    'Asignamos modelo en APO_CUENCAS, parámetros (APO_PARAMETROS) y variables de estado 
                    '(APO_VAR_ESTADO) por LB_cuencas_sin.SelectedItems(j).ToString
                    '
                    AsignarModParamVD(CuencaAlBuscar, ModeloElegido, tipoModelo)
                    'After selecting the ListBox1's selected items into Listbox2, Remove those selected items from listbox1 otherwise it will display both listbox1 as well as listbox2
                    FuncionesEspeciales.QuitaElemento(LB_Cuencas_Sin, LB_Cuencas_Sin.SelectedItems(j))
                End While
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of BT_Right_Click: moves selected basins back to the left list and removes their
    ''' model, parameters and state variables.
    ''' </summary>
    Private Sub BT_Left_Click(sender As System.Object, e As System.EventArgs) Handles BT_Left.Click
        Dim j As Integer
        Dim tipoModelo As Integer
        Dim CuencaAlBuscar As String

        j = 0

        If CB_NomModel2.SelectedIndex = -1 Then
            MsgBox(My.Resources.SelecModelo)

        Else
            If LB_Cuencas_Con.SelectedIndex <> -1 Then
                MirarModelo()
                'loop through listbox2 while the selected items count is less than the increasing counter j 
                While j < LB_Cuencas_Con.SelectedItems.Count
                    'addd all the SelectedItems of listbox2 into the listbox1 
                    LB_Cuencas_Sin.Items.Add(LB_Cuencas_Con.SelectedItems(j))
                    ' Only the type is needed to unassign, since the model column is reset
                    ' whatever code it held.
                    tipoModelo = TipModeloActual
                    CuencaAlBuscar = LB_Cuencas_Con.SelectedItems(j).ToString
                    '
                    'Quitamos modelo en APO_CUENCAS, parámetros (APO_PARAMETROS) y variables de estado 
                    '(APO_VAR_ESTADO) por LB_cuencas_con.SelectedItems(j).ToString
                    '
                    DesAsignarModParamVD(CuencaAlBuscar, tipoModelo)
                    'After selecting the ListBox2's selected items into Listbox1, Remove those selected items from listbox2 otherwise it will display both listbox1 as well as listbox2
                    FuncionesEspeciales.QuitaElemento(LB_Cuencas_Con, LB_Cuencas_Con.SelectedItems(j))
                End While
            End If
        End If


    End Sub

    ''' <summary>
    ''' Refills only the left list, limited to basins whose upper outfall point (COD_DESAGUE_SUP)
    ''' has the chosen name; the right list is left as it is.
    ''' </summary>
    Private Sub CB_Filtro_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_Filtro.SelectedIndexChanged
        Dim Sql As String
        Dim Cont As Integer
        Dim Filtro As String
        Dim SelecFiltro As String
        MirarModelo()

        'Creamos la lista de cuencas sin modelo, filtrada por punto de desagüe
        '
        If NumElegido <> -1 Then
            SelecFiltro = CStr(CB_Filtro.SelectedItem)
            ' This text check matches the entry added first in Modelos_Load.
            If SelecFiltro = "Sin Filtro" Then
                If TipModeloActual = 0 Then
                    CreaDT_Sin()
                Else
                    CreaDT_SinNieve()
                End If
            Else
                ' Appended inside the WHERE parentheses so it is ANDed with the unassigned test;
                ' quotes in the point name are doubled.
                Filtro = " AND ((APO_PUNTOS_DESAGUE.Nombre_puntos_desague)='" & Replace(SelecFiltro, "'", "''") & "')"
                '
                'DT_Sin
                '
                LB_Cuencas_Sin.Items.Clear()
                If TipModeloActual = 0 Then
                    ' The extra inner join on APO_PUNTOS_DESAGUE drops basins with no matching
                    ' outfall point, which is why this path builds its own query instead of
                    ' calling CreaDT_Sin.
                    Sql = "SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM (APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento) INNER JOIN APO_PUNTOS_DESAGUE ON APO_CUENCAS.COD_DESAGUE_SUP = APO_PUNTOS_DESAGUE.Cod_puntos_desague WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA) Is Null)" & Filtro & ") ORDER BY TAuxEscElem.CodElemento;"
                    Dt_CuencasSinModelo = Form1.mcBDA.dtConsultaBD(Sql, False)
                Else
                    Sql = "SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM (APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento) INNER JOIN APO_PUNTOS_DESAGUE ON APO_CUENCAS.COD_DESAGUE_SUP = APO_PUNTOS_DESAGUE.Cod_puntos_desague WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)=0)" & Filtro & ") ORDER BY TAuxEscElem.CodElemento;"
                    Dt_CuencasSinModelo = Form1.mcBDA.dtConsultaBD(Sql, False)
                End If
                '
                'Actualizamos LB_Cuencas_Sin
                '
                Cont = 0
                For Each Fila As DataRow In Dt_CuencasSinModelo.Rows
                    LB_Cuencas_Sin.Items.Insert(Cont, Fila.Item("NomElem"))
                    Cont = Cont + 1
                Next
            End If

        End If

    End Sub
End Class
