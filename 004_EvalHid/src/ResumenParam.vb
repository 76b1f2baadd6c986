''' <summary>
''' Shows, for one chosen model, a table of sub-basins with the model's parameter and state-variable
''' values as extra columns. On load, a combo box is filled with the model types from
''' APO_TIPO_MODELO. Choosing one runs three queries through Form1.mcBDA: the sub-basins using that
''' model, then their parameters, then their state variables. The value rows are laid out as extra
''' columns of the sub-basin table, which is bound to the grid. Clicking a row looks up that
''' sub-basin's COD_GIS code and asks an open FormGIS to select it on the map.
''' </summary>
Public Class ResumenParam
    ''' <summary>
    ''' Kept in the same row order as the combo items, so the combo's SelectedIndex indexes this
    ''' table directly.
    ''' </summary>
    Dim Dt_Model As DataTable
    Dim CodigoElegido As Integer
    Dim TipModelo As Integer
    ''' <summary>
    ''' Grid data source: three query columns (code, name, model) followed by the parameter columns
    ''' and then the state-variable columns.
    ''' </summary>
    Dim dt_subModelo As DataTable

    Private Sub ResumenParam_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dt_Model = Form1.mcBDA.dtConsultaBD("SELECT APO_TIPO_MODELO.* FROM APO_TIPO_MODELO ORDER BY APO_TIPO_MODELO.TIPO_MODELO, APO_TIPO_MODELO.CODIGO_TIPO_MODELO;", False)
        CB_Modelos.Items.Clear()
        Dim i As Integer = 0
        ' Items are inserted at increasing positions, so item i always matches row i of Dt_Model.
        For Each Fila As DataRow In Dt_Model.Rows
            CB_Modelos.Items.Insert(i, Fila.Item("NOMBRE_TIPO_MODELO"))
            i = i + 1
        Next
        DG_ResumParam.DataSource = Nothing
        ' Height with no rows shown; the selection handler adds 20 per sub-basin row.
        Me.Height = 130
    End Sub

    Private Sub CB_Modelos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Modelos.SelectedIndexChanged
        If CB_Modelos.SelectedIndex <> -1 Then
            ' Columns are read by position: column 0 gives the model code and column 2 gives the
            ' model type that chooses the query below.
            CodigoElegido = Dt_Model.Rows(CB_Modelos.SelectedIndex).Item(0)
            TipModelo = Dt_Model.Rows(CB_Modelos.SelectedIndex).Item(2)
            Form1.mcBDA.AbrirBDA()
            ' Type 0 is matched against the sub-basin's model column. Any other type is matched
            ' against its snow model column. Sub-basins are listed by code, as the value queries are.
            If TipModelo = 0 Then
                dt_subModelo = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.CODIGO_CUENCA, TAuxEscElem.NomElem, APO_CUENCAS.TIPO_MODELO_CUENCA FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA)=" & CodigoElegido & ")) ORDER BY APO_CUENCAS.CODIGO_CUENCA;", False)
            Else
                dt_subModelo = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.CODIGO_CUENCA, TAuxEscElem.NomElem, APO_CUENCAS.TIPO_MODELO_CUENCA FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_NIEVE)=" & CodigoElegido & ")) ORDER BY APO_CUENCAS.CODIGO_CUENCA;", False)
            End If
            Form1.mcBDA.CerrarBDA()
            ' No sub-basin uses this model, so the grid is cleared and the form shrunk without
            ' running the value queries.
            If dt_subModelo.Rows.Count = 0 Then
                DG_ResumParam.DataSource = Nothing
                Me.Height = 130
                Return
            End If
            Form1.mcBDA.AbrirBDA()
            ' Parameter names and values are joined on both model type and parameter code. Rows
            ' are ordered by sub-basin, then by parameter, so each sub-basin's values form one
            ' consecutive block in the same parameter order.
            Dim Dts_Param As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_PARAMETROS.CODIGO_CUENCA, APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO, APO_DEF_PARAMETROS.CODIGO_PARAMETRO, " & _
                                                                  "APO_DEF_PARAMETROS.NOMBRE_PARAMETRO, APO_PARAMETROS.VALOR_PARAMETRO, APO_DEF_PARAMETROS.TIPO_MODELO FROM APO_DEF_PARAMETROS INNER JOIN APO_PARAMETROS " & _
                                                                  "ON (APO_DEF_PARAMETROS.TIPO_MODELO = APO_PARAMETROS.TIPO_MODELO) AND (APO_DEF_PARAMETROS.CODIGO_PARAMETRO = APO_PARAMETROS.CODIGO_PARAMETRO) " & _
                                                                  "WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & CodigoElegido & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=" & TipModelo & ")) " & _
                                                                  "ORDER BY APO_PARAMETROS.CODIGO_CUENCA, APO_DEF_PARAMETROS.CODIGO_PARAMETRO;", False)
            Form1.mcBDA.CerrarBDA()

            ' Counts the rows that share the first sub-basin's code, which gives the parameters
            ' per sub-basin. The ORDER BY keeps those rows together. With no rows stored, there
            ' are no parameter columns.
            Dim CantPar As Integer = 0
            Dim CodPrimeraCuenca As Integer = -1
            If Dts_Param.Rows.Count > 0 Then CodPrimeraCuenca = Dts_Param.Rows(0).Item("CODIGO_CUENCA")
            For i = 0 To Dts_Param.Rows.Count - 1
                If CodPrimeraCuenca = Dts_Param.Rows(i).Item("CODIGO_CUENCA") Then
                    CantPar += 1
                End If
            Next
            '==================AÑADIENDO PARAMETROS COLUMNAS
            For k = 0 To CantPar - 1
                ' The first sub-basin's block supplies the column names, in parameter-code order.
                dt_subModelo.Columns.Add(Dts_Param.Rows(k).Item("NOMBRE_PARAMETRO"))
            Next
            '==================AÑADIENDO VALORES A COLUMNAS
            For i = 0 To dt_subModelo.Rows.Count - 1
                For j = 0 To CantPar - 1
                    ' Sub-basin row i reads block i, so with CantPar 4, row 2 reads value rows 8
                    ' to 11 into columns 3 to 6. This relies on every sub-basin having a full
                    ' block and on both tables being sorted by CODIGO_CUENCA.
                    dt_subModelo.Rows(i).Item(3 + j) = Dts_Param.Rows(i * CantPar + j).Item("VALOR_PARAMETRO")
                Next
            Next

            Form1.mcBDA.AbrirBDA()
            Dim Dts_Vars As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_VAR_ESTADO.CODIGO_CUENCA, APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO, APO_DEF_VAR_ESTADO.CODIGO_VARIABLE_ESTADO, " & _
                                                                  "APO_DEF_VAR_ESTADO.NOMBRE_VARIABLE_ESTADO, APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO, APO_DEF_VAR_ESTADO.TIPO_MODELO FROM APO_DEF_VAR_ESTADO INNER JOIN APO_VAR_ESTADO " & _
                                                                  "ON (APO_DEF_VAR_ESTADO.TIPO_MODELO = APO_VAR_ESTADO.TIPO_MODELO) AND (APO_DEF_VAR_ESTADO.CODIGO_VARIABLE_ESTADO = APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO) " & _
                                                                  "WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & CodigoElegido & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=" & TipModelo & ")) " & _
                                                                  "ORDER BY APO_VAR_ESTADO.CODIGO_CUENCA, APO_DEF_VAR_ESTADO.CODIGO_VARIABLE_ESTADO;", False)
            Form1.mcBDA.CerrarBDA()
            Dim CantVars As Integer = 0
            ' CodPrimeraCuenca is reused here. With no variable rows the loop never runs, so
            ' CantVars stays 0 and no variable columns are added.
            If Dts_Vars.Rows.Count > 0 Then CodPrimeraCuenca = Dts_Vars.Rows(0).Item("CODIGO_CUENCA")
            For i = 0 To Dts_Vars.Rows.Count - 1
                If CodPrimeraCuenca = Dts_Vars.Rows(i).Item("CODIGO_CUENCA") Then
                    CantVars += 1
                End If
            Next
            '==================AÑADIENDO VARIABLES DE ESTADO COLUMNAS
            For k = 0 To CantVars - 1
                dt_subModelo.Columns.Add(Dts_Vars.Rows(k).Item("NOMBRE_VARIABLE_ESTADO"))
            Next

            '==================AÑADIENDO VALORES A COLUMNAS
            For i = 0 To dt_subModelo.Rows.Count - 1
                For j = 0 To CantVars - 1
                    ' State variables follow the parameter columns. With CantPar 4 and CantVars 2,
                    ' sub-basin row 1 fills columns 7 and 8 from value rows 2 and 3.
                    dt_subModelo.Rows(i).Item(3 + CantPar + j) = Dts_Vars.Rows(i * CantVars + j).Item("VALOR_VARIABLE_ESTADO")
                Next
            Next

            DG_ResumParam.DataSource = dt_subModelo
            DG_ResumParam.RowHeadersWidth = 20
            ' The code column is hidden but stays in the table, because CellClick reads
            ' CODIGO_CUENCA from the clicked row.
            DG_ResumParam.Columns("CODIGO_CUENCA").Visible = False
            DG_ResumParam.Columns("TIPO_MODELO_CUENCA").Visible = False
            DG_ResumParam.Columns("NomElem").HeaderText = My.Resources.NomSubcuenca
            ' Parameter columns are shaded peach and state-variable columns blue, so the two
            ' groups can be told apart.
            For i = 3 To 3 + CantPar - 1
                DG_ResumParam.Columns(i).DefaultCellStyle.BackColor = Color.PeachPuff
            Next
            For i = 3 + CantPar To 3 + CantPar + CantVars - 1
                DG_ResumParam.Columns(i).DefaultCellStyle.BackColor = Color.AliceBlue
            Next
            ' For example, 10 rows give 130 + 200 = 330, while 30 rows give 730, which is capped
            ' to 600.
            Me.Height = 130 + dt_subModelo.Rows.Count * 20
            If Me.Height > 600 Then
                Me.Height = 600
            End If
        End If
    End Sub
    Private Sub DG_ResumParam_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_ResumParam.CellClick
        ' A header click (row -1) names no sub-basin.
        If e.RowIndex = -1 Then Exit Sub
        ' Any error in the lookup or the map selection is swallowed, so the click then does
        ' nothing and shows no message.
        Try
            ' The map is only used when a form named FormGIS is open; the name comparison ignores
            ' case.
            For Each forma As Form In Application.OpenForms
                If UCase(forma.Name) = UCase("FormGIS") Then
                    Dim CodGis As Integer = -1
                    Form1.mcBDA.AbrirBDA()
                    ' The code is read from the grid row, which a header click may have sorted.
                    Dim dtCod As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.COD_GIS FROM APO_CUENCAS WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & DG_ResumParam.Rows(e.RowIndex).Cells("CODIGO_CUENCA").Value & "));", False)
                    Form1.mcBDA.CerrarBDA()
                    ' No APO_CUENCAS row has this code, so there is nothing to select for this
                    ' form.
                    If dtCod.Rows.Count = 0 Then Continue For
                    Try
                        ' If the value cannot be converted, CodGis stays -1.
                        CodGis = dtCod.Rows(0).Item(0)
                    Catch ex As Exception
                    End Try

                    Dim tieneSubC = False
                    ' Looks for at least one polygon layer. A layer of another kind fails the
                    ' assignment, and the error is caught, so that layer is skipped.
                    For i As Integer = 0 To FormGIS.Gis1.Map1.Layers.Count - 1
                        Try
                            Dim pl As DotSpatial.Controls.MapPolygonLayer = FormGIS.Gis1.Map1.Layers(i)
                            If Not pl Is Nothing Then
                                tieneSubC = True
                                Exit For
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    ' Without a polygon layer there are no sub-basin shapes to select, so the
                    ' handler ends.
                    If Not tieneSubC Then Return
                    FormGIS.LlamarFormInfo()
                    ' The layer index and the name, area and code column names are copied from
                    ' FormGIS to Gis1 before selecting, but only when NewInfoAgregar is True after
                    ' LlamarFormInfo.
                    If FormGIS.NewInfoAgregar = True Then
                        FormGIS.Gis1.LayerSubCuenc = FormGIS.numLayer
                        FormGIS.Gis1.ColumName = FormGIS.C_name
                        FormGIS.Gis1.ColumArea = FormGIS.C_area
                        FormGIS.Gis1.ColumCode = FormGIS.C_code
                        FormGIS.Gis1.SeleccionarSubcuenca(CodGis) ' el codigo de tabla apo_cuenca no el id del gis '
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
