' A form for assigning rows of APO_PUNTOS_DESAGUE to basin rows of APO_CUENCAS. On load it takes
' layer and column choices from FormGIS into Gis1. It then fills a checked list with the names of
' basins whose COD_DESAGUE_SUP is still 0, and a second list with every point name. The button
' writes the selected point's code into each checked basin and then rebuilds the checked list.
' Each query opens and closes the database around itself, and closing the form gives control back
' to FormGIS's toolbar and map.
Imports DotSpatial.Symbology
Imports DotSpatial.Data
Imports DotSpatial.Controls
Imports DotSpatial
Public Class AsigPDS

    Private Sub AsigPDS_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Label2.Text = My.Resources.Info_asigPDS

        FormGIS.LlamarFormInfo()

        ' Gis1 is updated only when the info dialog reports a new choice; otherwise it keeps its
        ' earlier layer and column settings.
        If (FormGIS.NewInfoAgregar = True) Then
            FormGIS.Gis1.LayerSubCuenc = FormGIS.numLayer
            FormGIS.Gis1.ColumName = FormGIS.C_name
            FormGIS.Gis1.ColumArea = FormGIS.C_area
            FormGIS.Gis1.ColumCode = FormGIS.C_code

        End If

        Form1.mcBDA.AbrirBDA()
        ' A COD_DESAGUE_SUP of 0 marks a basin with no point assigned yet, so only those are
        ' offered.
        Dim subcuencas As DataTable = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.COD_DESAGUE_SUP)=0)) ORDER BY TAuxEscElem.CodElemento;", False)
        Form1.mcBDA.CerrarBDA()

        For i As Integer = 0 To subcuencas.Rows.Count - 1
            Me.CLB_Subc.Items.Add(subcuencas.Rows(i).Item(0))
        Next

        'CONSULTA LISTA DE PDS
        FormGIS.LlamarFormInfoDesag()

        If (FormGIS.NewInfoAgregarDesag = True) Then
            FormGIS.Gis1.LayerPDSuper = FormGIS.numLayerDesag
            FormGIS.Gis1.ColumNameDesag = FormGIS.C_name_desag
            FormGIS.Gis1.ColumCodeDesag = FormGIS.C_code_desag

        End If


        Form1.mcBDA.AbrirBDA()
        Dim PDS As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.Nombre_puntos_desague FROM APO_PUNTOS_DESAGUE;", False)
        Form1.mcBDA.CerrarBDA()
        For i As Integer = 0 To PDS.Rows.Count - 1
            Me.LB_PDS.Items.Add(PDS.Rows(i).Item(0))
        Next

    End Sub


    Public Sub basura()

        Dim mpl As Object

        Try
            ' CType throws if the index is outside Layers or the layer is not a polygon layer, and
            ' that case ends here.
            mpl = CType(FormGIS.Gis1.Map1.Layers(FormGIS.numLayer), DotSpatial.Controls.MapPolygonLayer)
        Catch ex As Exception
            MsgBox("Error")
            Exit Sub
        End Try

        If mpl Is Nothing Then
            MsgBox(My.Resources.NoReconoceShape, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If


        Dim dt As DataTable = mpl.DataSet.DataTable


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        ' The basin check comes first, so when both lists are empty the user sees only the basin
        ' message.
        If CLB_Subc.CheckedItems.Count = 0 Then
            MsgBox(My.Resources.DebeSeleccSubc _
                          , MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        ElseIf LB_PDS.SelectedItems.Count = 0 Then
            MsgBox(My.Resources.DebeSelePDS _
                          , MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If

        Form1.mcBDA.AbrirBDA()
        ' Single quotes are doubled so that names containing an apostrophe still match as SQL
        ' literals. If several points share a name, Rows(0) takes the first one.
        Dim dtPunto As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.Cod_puntos_desague, APO_PUNTOS_DESAGUE.Nombre_puntos_desague FROM APO_PUNTOS_DESAGUE WHERE (((APO_PUNTOS_DESAGUE.Nombre_puntos_desague)='" & Convert.ToString(Me.LB_PDS.SelectedItem).Replace("'", "''") & "'));", False)
        Form1.mcBDA.CerrarBDA()
        Dim codPunto As Integer
        codPunto = dtPunto.Rows(0).Item(0)

        ' One UPDATE runs per checked name. For example, three checked basins mean three updates,
        ' each setting the same codPunto. Any TAuxEscElem rows with a matching name are all
        ' updated.
        For i As Integer = 0 To Me.CLB_Subc.CheckedItems.Count - 1

            Form1.mcBDA.AbrirBDA()
            Form1.mcBDA.dtConsultaBD("UPDATE APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento SET APO_CUENCAS.COD_DESAGUE_SUP = " & codPunto & " WHERE (((TAuxEscElem.NomElem)='" & Convert.ToString(Me.CLB_Subc.CheckedItems(i)).Replace("'", "''") & "'));", False)
            Form1.mcBDA.CerrarBDA()

        Next

        ' The list is rebuilt from the database so that basins just given a nonzero code drop out.
        ' LB_PDS is not reloaded because the points did not change.
        Me.CLB_Subc.Items.Clear()

        Form1.mcBDA.AbrirBDA()
        ' The same list as on load.
        Dim subcuencas As DataTable = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.COD_DESAGUE_SUP)=0)) ORDER BY TAuxEscElem.CodElemento;", False)
        Form1.mcBDA.CerrarBDA()

        For i As Integer = 0 To subcuencas.Rows.Count - 1
            Me.CLB_Subc.Items.Add(subcuencas.Rows(i).Item(0))
        Next


    End Sub

    ''' <summary>
    ''' Closing re-enables the toolbar buttons, unchecks the assign and select tools, and puts the
    ''' map back into no function mode.
    ''' </summary>
    Private Sub AsigPDS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FormGIS.TS_Agregar.Enabled = True
        FormGIS.TSB_Acuif.Enabled = True
        FormGIS.TSP_Desag.Enabled = True
        FormGIS.TS_Prop.Enabled = True
        FormGIS.TSB_AsignarPDSup.Checked = False
        FormGIS.TSB_Select.Checked = False
        FormGIS.Gis1.Map1.FunctionMode = FunctionMode.None
    End Sub
End Class
