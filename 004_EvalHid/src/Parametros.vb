''' <summary>
''' A form for editing the default values of a model's parameters and state variables, and for
''' copying those defaults onto chosen basins. Choosing a model in CB_NomModelo first saves the
''' grids (GuardaValoresPorDefecto), then rebinds them (CargaDG) and lists that model's basins;
''' CB_Filtro narrows the list by outlet point. dt_param and dt_ve are shared by the two grids, the
''' save routine and BT_Asignar, so CargaDG must have run before either of the others. hayError is
''' set by the grids' DataError handlers and blocks both closing and assignment once, then is
''' cleared.
''' </summary>
Public Class Parametros

    Dim Dt_CuencaModelo As DataTable
    Dim dt_param As DataTable
    Dim dt_ve As DataTable
    ''' <summary>
    ''' Set by either grid's DataError handler; reset when a close is cancelled or an assignment is
    ''' skipped, so only the next attempt is blocked.
    ''' </summary>
    Dim hayError As Boolean = False
    ''' <summary>
    ''' Its rows are in the same order as CB_NomModelo's items, so a SelectedIndex indexes a row
    ''' directly; column 0 holds the model code and column 2 the type.
    ''' </summary>
    Dim Dt_NomModelos As DataTable

    Private Sub Parametros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim count As Integer = 0

        CB_NomModelo.Items.Clear()

        ' The ORDER BY fixes the item order that the index-to-row lookup in both
        ' SelectedIndexChanged handlers depends on.
        Dt_NomModelos = Form1.mcBDA.dtConsultaBD("SELECT APO_TIPO_MODELO.* FROM APO_TIPO_MODELO ORDER BY APO_TIPO_MODELO.TIPO_MODELO, APO_TIPO_MODELO.CODIGO_TIPO_MODELO;", False)
        For Each linea As DataRow In Dt_NomModelos.Rows
            CB_NomModelo.Items.Insert(count, linea.Item("NOMBRE_TIPO_MODELO"))
            count = count + 1
        Next

        CB_Filtro.Items.Clear()
        ' Index 0 is the no-filter entry, so outlet points are inserted from index 1.
        CB_Filtro.Items.Add(My.Resources.SinFiltro)

        count = 1
        Dim dtDesagues As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE;", False)
        For Each linea As DataRow In dtDesagues.Rows
            CB_Filtro.Items.Insert(count, linea.Item("Nombre_puntos_desague"))
            count = count + 1
        Next
        ' CB_NomModelo has no selection yet, so the filter handler this raises returns without
        ' querying.
        CB_Filtro.SelectedIndex = 0

        ' Raises CB_NomModelo_SelectedIndexChanged, which loads the grids and basin list; with no
        ' rows in APO_TIPO_MODELO this assignment throws ArgumentOutOfRangeException.
        CB_NomModelo.SelectedIndex = 0
    End Sub

    Private Sub Parametros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Committing pending cell edits makes an invalid value raise DataError now, which sets
        ' hayError before the check below.
        DG_Param.CommitEdit(DataGridViewDataErrorContexts.Commit)
        DG_VE.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ' Cancelling keeps the form open so the value can be corrected; clearing the flag lets the
        ' next close attempt be judged afresh.
        If hayError Then
            hayError = False
            e.Cancel = True
        Else
            GuardaValoresPorDefecto()
            ' Form1 is re-enabled only when the close goes through.
            Form1.Enabled = True
        End If
    End Sub

    Private Sub CB_NomModelo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_NomModelo.SelectedIndexChanged
        Dim id_sel As Integer = CB_NomModelo.SelectedIndex

        If id_sel = -1 Then

        Else

            ' Both values come from the row with the same index as the chosen item.
            Dim modelo As Integer = Dt_NomModelos.Rows(id_sel).Item(0)
            Dim tipo As Integer = Dt_NomModelos.Rows(id_sel).Item(2)

            ' The edits of the model still shown are saved before CargaDG replaces dt_param and
            ' dt_ve, however the model was changed (a key raises no Click).
            If Not dt_param Is Nothing Then GuardaValoresPorDefecto()
            CargaDG(modelo, tipo)

            TP_Param.Text = My.Resources.Parametros & CB_NomModelo.SelectedItem

            ' Type 0 matches basins on TIPO_MODELO_CUENCA; any other type matches on
            ' TIPO_MODELO_NIEVE.
            If tipo = 0 Then
                Dt_CuencaModelo = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA)=" & modelo & ")) ORDER BY TAuxEscElem.CodElemento;", False)
            Else
                Dt_CuencaModelo = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)=" & modelo & ")) ORDER BY TAuxEscElem.CodElemento;", False)
            End If

            LB_CuenModel.Items.Clear()
            Dim count As Integer = 0
            For Each linea As DataRow In Dt_CuencaModelo.Rows
                LB_CuenModel.Items.Insert(count, linea.Item("NomElem"))
                count = count + 1
            Next

            ' This query has no join to APO_PUNTOS_DESAGUE, while the filter handler's query does.
            ' If the filter was already at 0 no event fires and this list stays; otherwise the
            ' filter handler re-queries, listing only basins whose COD_DESAGUE_SUP matches an
            ' outlet point.
            CB_Filtro.SelectedIndex = 0

        End If
    End Sub

    Private Sub CB_NomModelo_Click(sender As Object, e As EventArgs) Handles CB_NomModelo.Click
        ' Click happens before a new item is chosen, so the edits of the model still shown are
        ' saved before CargaDG replaces dt_param and dt_ve (SelectedIndexChanged saves them too).
        GuardaValoresPorDefecto()
    End Sub

    Private Sub BT_Asignar_Click(sender As Object, e As EventArgs) Handles BT_Asignar.Click
        Dim nomCuenca As String
        Dim sqlTexto As String = ""
        Dim codCuenca As Integer
        ' At least one basin must be selected; otherwise the user is only warned.
        If Not LB_CuenModel.SelectedIndex = -1 Then
            ' When a grid error is pending nothing is written; the flag is cleared so a second
            ' click proceeds.
            If Not hayError Then
                ' The edited defaults are stored first, so the values copied below match what the
                ' grids show.
                GuardaValoresPorDefecto()
                For i = 0 To LB_CuenModel.SelectedItems.Count() - 1
                    nomCuenca = LB_CuenModel.SelectedItems.Item(i).ToString

                    Form1.mcBDA.AbrirBDA()
                    ' The basin code is found by its display name, with quotes doubled; if several
                    ' rows match, the last one's code is used.
                    sqlTexto = "SELECT  TAuxEscElem.CodElemento FROM(TAuxEscElem) WHERE (((TAuxEscElem.NomElem)='" & Replace(nomCuenca, "'", "''") & "'));"
                    Dim dtCuenca As DataTable = Form1.mcBDA.dtConsultaBD(sqlTexto, False)
                    Form1.mcBDA.CerrarBDA()
                    For Each linea As DataRow In dtCuenca.Rows
                        codCuenca = linea.Item("CodElemento")
                    Next

                    Dim sql As String = ""

                    ' One open and close per basin covers all its UPDATE statements.
                    Form1.mcBDA.AbrirBDA()
                    ' Each default is written into the basin's own row, keyed by basin, code and
                    ' TIPO_MODELO; UPDATE inserts no row, so a missing row stays missing.
                    For Each linea As DataRow In dt_param.Rows
                        sql = "UPDATE APO_PARAMETROS SET APO_PARAMETROS.VALOR_PARAMETRO =" & FuncionesEspeciales.NumeroSQL(linea("VALORES_DEFECTO")) &
                            " WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & codCuenca & ")" &
                            " AND ((APO_PARAMETROS.CODIGO_PARAMETRO)=" & linea("CODIGO_PARAMETRO") & ")" &
                            " AND ((APO_PARAMETROS.TIPO_MODELO)=" & linea("TIPO_MODELO") & "));"
                        Form1.mcBDA.InserSQL2(sql)
                    Next

                    For Each linea As DataRow In dt_ve.Rows
                        sql = "UPDATE APO_VAR_ESTADO SET APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO =" & FuncionesEspeciales.NumeroSQL(linea("VALORES_DEFECTO")) &
                            " WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & codCuenca & ")" &
                            " AND ((APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO)=" & linea("CODIGO_VARIABLE_ESTADO") & ")" &
                            " AND ((APO_VAR_ESTADO.TIPO_MODELO)=" & linea("TIPO_MODELO") & "));"
                        Form1.mcBDA.InserSQL2(sql)
                    Next
                    Form1.mcBDA.CerrarBDA()

                Next
            Else
                hayError = False
            End If
        Else
            MsgBox(My.Resources.SelecCuenca)
        End If
    End Sub

    ''' <summary>
    ''' AcceptChanges commits the grid edits into the rows, then every row, changed or not, is
    ''' written back to the APO_DEF tables keyed by code and TIPO_MODELO. dt_param and dt_ve must
    ''' already be loaded by CargaDG, or the first line throws NullReferenceException.
    ''' </summary>
    Public Sub GuardaValoresPorDefecto()
        dt_param.AcceptChanges()
        dt_ve.AcceptChanges()
        Dim sql As String = ""
        Form1.mcBDA.AbrirBDA()

        For Each linea As DataRow In dt_param.Rows
            sql = "UPDATE APO_DEF_PARAMETROS SET APO_DEF_PARAMETROS.VALORES_DEFECTO =" & FuncionesEspeciales.NumeroSQL(linea("VALORES_DEFECTO")) &
                            " WHERE (((APO_DEF_PARAMETROS.CODIGO_PARAMETRO)=" & linea("CODIGO_PARAMETRO") & ")" &
                            " AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=" & linea("TIPO_MODELO") & "));"
            Form1.mcBDA.InserSQL2(sql)
        Next

        For Each linea As DataRow In dt_ve.Rows
            sql = "UPDATE APO_DEF_VAR_ESTADO SET APO_DEF_VAR_ESTADO.VALORES_DEFECTO =" & FuncionesEspeciales.NumeroSQL(linea("VALORES_DEFECTO")) &
                            " WHERE (((APO_DEF_VAR_ESTADO.CODIGO_VARIABLE_ESTADO)=" & linea("CODIGO_VARIABLE_ESTADO") & ")" &
                            " AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=" & linea("TIPO_MODELO") & "));"
            Form1.mcBDA.InserSQL2(sql)
        Next
        Form1.mcBDA.CerrarBDA()
    End Sub

    Public Sub CargaDG(modelo As Integer, tipo As Integer)
        ' Both tables are filtered by the model code and the type taken from Dt_NomModelos; the
        ' result replaces the previous tables, so unsaved edits in the old ones are lost.
        dt_param = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_PARAMETROS.* FROM APO_DEF_PARAMETROS WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & modelo & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=" & tipo & "));", False)
        dt_ve = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_VAR_ESTADO.* FROM APO_DEF_VAR_ESTADO WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & modelo & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=" & tipo & "));", False)

        DG_Param.DataSource = dt_param
        DG_VE.DataSource = dt_ve

        ' Columns are looked up by name, so each one must exist in the query result or the lookup
        ' throws. Codes and TIPO_MODELO are hidden, and name, units and description are read-only,
        ' so VALORES_DEFECTO is the only shown column that can be edited.
        DG_Param.Columns("CODIGO_PARAMETRO").Visible = False
        DG_Param.Columns("CODIGO_TIPO_MODELO").Visible = False
        DG_Param.Columns("NOMBRE_PARAMETRO").HeaderText = My.Resources.HeaderNom
        DG_Param.Columns("NOMBRE_PARAMETRO").ReadOnly = True
        DG_Param.Columns("NOMBRE_PARAMETRO").Width = 60
        DG_Param.Columns("VALORES_DEFECTO").HeaderText = My.Resources.HeaderValor
        DG_Param.Columns("VALORES_DEFECTO").Width = 60
        DG_Param.Columns("TIPO_MODELO").Visible = False
        DG_Param.Columns("UNIDADES").HeaderText = My.Resources.HeaderUnid
        DG_Param.Columns("UNIDADES").ReadOnly = True
        DG_Param.Columns("UNIDADES").Width = 60
        DG_Param.Columns("NOMBRE_LARGO").HeaderText = My.Resources.HeaderDescrip
        DG_Param.Columns("NOMBRE_LARGO").ReadOnly = True

        DG_VE.Columns("CODIGO_TIPO_MODELO").Visible = False
        DG_VE.Columns("CODIGO_VARIABLE_ESTADO").Visible = False
        DG_VE.Columns("NOMBRE_VARIABLE_ESTADO").HeaderText = My.Resources.HeaderNom
        DG_VE.Columns("NOMBRE_VARIABLE_ESTADO").Width = 60
        DG_VE.Columns("NOMBRE_VARIABLE_ESTADO").ReadOnly = True
        DG_VE.Columns("VALORES_DEFECTO").HeaderText = My.Resources.HeaderValor
        DG_VE.Columns("VALORES_DEFECTO").Width = 60
        DG_VE.Columns("TIPO_MODELO").Visible = False
        DG_VE.Columns("UNIDADES").HeaderText = My.Resources.HeaderUnid
        DG_VE.Columns("UNIDADES").ReadOnly = True
        DG_VE.Columns("UNIDADES").Width = 60
        DG_VE.Columns("NOMBRE_LARGO").HeaderText = My.Resources.HeaderDescrip
        DG_VE.Columns("NOMBRE_LARGO").ReadOnly = True

        ' Header clicks therefore never reorder the grids' rows.
        For i As Integer = 0 To DG_Param.Columns.Count - 1
            DG_Param.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        For i As Integer = 0 To DG_VE.Columns.Count - 1
            DG_VE.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    ''' <summary>
    ''' Because a handler is attached, the grid does not throw for a bad value; this flag is what
    ''' later stops closing or assignment.
    ''' </summary>
    Private Sub DG_Param_DataError(sender As Object, e As EventArgs) Handles DG_Param.DataError
        hayError = True
        MsgBox(My.Resources.ValorErroneo, , My.Resources.atencion)
    End Sub

    Private Sub DG_VE_DataError(sender As Object, e As EventArgs) Handles DG_VE.DataError
        hayError = True
        MsgBox(My.Resources.ValorErroneo, , My.Resources.atencion)
    End Sub

    ''' <summary>
    ''' Rebuilds the basin list for the current model, optionally limited to the basins drained by
    ''' one outlet point.
    ''' </summary>
    Private Sub CB_Filtro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Filtro.SelectedIndexChanged

        Dim id_sel As Integer = CB_NomModelo.SelectedIndex

        If id_sel = -1 Then

        Else
            Dim modelo As Integer = Dt_NomModelos.Rows(id_sel).Item(0)
            Dim tipo As Integer = Dt_NomModelos.Rows(id_sel).Item(2)
            ' An outlet whose name equals the no-filter text would be treated as no filter.
            Dim filtro As String = CB_Filtro.SelectedItem
            Dim filtroSQL As String

            If filtro = My.Resources.SinFiltro Then
                filtroSQL = ""
            Else
                ' Quotes are doubled, so a name A'B becomes 'A''B' in the SQL.
                filtroSQL = " AND ((APO_PUNTOS_DESAGUE.Nombre_puntos_desague)='" & Replace(filtro, "'", "''") & "')"
            End If

            If tipo = 0 Then
                ' The filter text is placed inside the WHERE clause's outer parenthesis, after the
                ' model condition, so both conditions must hold.
                Dt_CuencaModelo = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM (APO_CUENCAS INNER JOIN APO_PUNTOS_DESAGUE ON APO_CUENCAS.COD_DESAGUE_SUP = APO_PUNTOS_DESAGUE.Cod_puntos_desague) INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA)=" & modelo & ")" & filtroSQL & ") ORDER BY TAuxEscElem.CodElemento;", False)
            Else
                Dt_CuencaModelo = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM (APO_CUENCAS INNER JOIN APO_PUNTOS_DESAGUE ON APO_CUENCAS.COD_DESAGUE_SUP = APO_PUNTOS_DESAGUE.Cod_puntos_desague) INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)=" & modelo & ")" & filtroSQL & ") ORDER BY TAuxEscElem.CodElemento;", False)
            End If

            LB_CuenModel.Items.Clear()
            Dim count As Integer = 0
            For Each linea As DataRow In Dt_CuencaModelo.Rows
                LB_CuenModel.Items.Insert(count, linea.Item("NomElem"))
                count = count + 1
            Next
        End If
    End Sub
End Class
