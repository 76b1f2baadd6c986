' Links a DotSpatial map of sub-basins and surface drainage points to the project database and to
' the InfoCuencas and AsigPDS forms. Callers set layer indexes and attribute column names through
' the write-only properties, which fill public fields read later. When the mouse is released on
' the map, a single selected sub-basin is looked up in APO_CUENCAS by its GIS code, optionally
' added through FormuGis when absent, and opened in InfoCuencas. While AsigPDS is open, the map
' selection is also mirrored into its sub-basin checklist and drainage-point list.
' SeleccionarSubcuenca works the other way, selecting and zooming to a sub-basin by code, and
' every GIS code put into SQL passes through CodigoGisSQL.
Imports DotSpatial.Controls
Imports DotSpatial.Symbology

Public Class GIS

    Public Opc_propiedad As Boolean = False 'permite pasar info sin abrir el formulario
    ''' <summary>
    ''' Index into Map1.Layers; the default 0 points at the first layer added to the map.
    ''' </summary>
    Public LayerSubCuencas As Integer = 0 'Layer de la capa Subcuencas
    ''' <summary>
    ''' The value -1 means no drainage-point layer is set, and the drainage-point part of the mouse
    ''' handler is skipped.
    ''' </summary>
    Public LayerPDSuper As Integer = -1 'Layer de la capa Puntos Desague Superficiales
    ''' <summary>
    ''' C_Code names the attribute column compared with COD_GIS in the database; C_Name, C_Area and
    ''' C_Code are the only columns kept when a new sub-basin is added.
    ''' </summary>
    Public C_Name As String 'en el dbf porque los nombre aun no se estandarizan
    Public C_Area As String
    Public C_Code As String
    ''' <summary>
    ''' C_CodeDesag names the code column read from the drainage-point layer when matching
    ''' APO_PUNTOS_DESAGUE.
    ''' </summary>
    Public C_NameDesag As String
    Public C_CodeDesag As String
    ''' <summary>
    ''' Receives the new sub-basin table; if it is not set, the call fails inside the Try and the
    ''' SubCuencaNoAgregada message is shown instead.
    ''' </summary>
    Public FormuGis As FormGIS
    Public PideInfo As Boolean = False 'forma para que no entre en loop

    ''' <summary>
    ''' Each write-only property below only stores its value in the matching public field.
    ''' </summary>
    Public WriteOnly Property Option_Prop() As Boolean
        Set(ByVal value As Boolean)
            Opc_propiedad = value
        End Set
    End Property


    Public WriteOnly Property LayerPDSuperficial() As Integer
        Set(ByVal value As Integer)
            LayerPDSuper = value
        End Set
    End Property
    Public WriteOnly Property ColumNameDesag() As String
        Set(ByVal value As String)
            C_NameDesag = value
        End Set
    End Property

    Public WriteOnly Property ColumCodeDesag() As String
        Set(ByVal value As String)
            C_CodeDesag = value
        End Set
    End Property

    Public WriteOnly Property LayerSubCuenc() As Integer
        Set(ByVal value As Integer)
            LayerSubCuencas = value
        End Set
    End Property
    Public WriteOnly Property ColumName() As String
        Set(ByVal value As String)
            C_Name = value
        End Set
    End Property

    Public WriteOnly Property ColumArea() As String
        Set(ByVal value As String)
            C_Area = value
        End Set
    End Property

    Public WriteOnly Property ColumCode() As String
        Set(ByVal value As String)
            C_Code = value
        End Set
    End Property

    Public WriteOnly Property dameFormGIS() As FormGIS
        Set(ByVal value As FormGIS)
            FormuGis = value
        End Set
    End Property


    Private Sub Map1_MouseUp(sender As Object, e As EventArgs) Handles Map1.MouseUp

        Dim DT As New DataTable
        Dim SubCuencas As MapPolygonLayer
        Dim PDSuperficiales As MapPointLayer
        Dim numsel As Integer

        If Opc_propiedad Then 'Si activa propiedades info, activa el doble clic para mostrar la capa de propiedades

            If Map1.Layers.Count > 0 Then 'Si se ha incluido alguna capa de la cuenca
                Try
                    Try
                        ' CommitEdit pushes a cell still in edit mode into the grid's data, so
                        ' GuardaTodo saves what the user typed; errors here are ignored.
                        InfoCuencas.DG_Param.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        InfoCuencas.DG_VE.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    Catch ex As Exception
                        'desbloquear la edicion de la cel
                    End Try
                    ' The snow grids get their own Try, so a failure committing the first pair
                    ' does not stop these two from committing.
                    Try
                        InfoCuencas.DG_ParamNieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        InfoCuencas.DG_VENieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    Catch ex As Exception
                        'desbloquear la edicion de la cel
                    End Try
                    ' hayError is consumed: it is reset so the next click proceeds, and this click
                    ' does nothing more.
                    If InfoCuencas.hayError Then
                        InfoCuencas.hayError = False
                        Return
                    Else
                        ' The sub-basin currently shown is saved before another one is loaded.
                        InfoCuencas.GuardaTodo()
                    End If
                Catch ex As Exception
                    ' With InfoCuencas closed, GuardaTodo has no sub-basin and always fails. A failed
                    ' save of an open one is shown, and the click stops there.
                    If InfoCuencas.Visible Then
                        MsgBox(ex.Message)
                        Return
                    End If
                End Try

                ' TryCast yields Nothing when the layer at that index is not a polygon layer,
                ' which leads to the CapaNoPoligono message.
                SubCuencas = TryCast(Map1.Layers.Item(LayerSubCuencas), MapPolygonLayer) 'Se asigna la capa seleccionada

                If SubCuencas Is Nothing Then
                    MsgBox(My.Resources.CapaNoPoligono, , My.Resources.atencion)
                Else
                    numsel = SubCuencas.Selection.Count
                    ' Zero or several selected features both fall through to the
                    ' Seleccionar1Subcuenca message.
                    If numsel = 1 Then 'pregunta si hay una sola seleccion.
                        ' GetAttributes(0, 1) returns a one-row table holding the selected
                        ' feature's attributes, so row 0 is used below.
                        DT = CType(SubCuencas.Selection, DotSpatial.Data.IAttributeSource).GetAttributes(0, numsel) 'se toman los datos del shape
                        Dim DTAux As DataTable
                        Form1.mcBDA.AbrirBDA()
                        Try
                            DTAux = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.CODIGO_CUENCA FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.COD_GIS)=" & CodigoGisSQL(DT.Rows(0)(C_Code)) & "));", False)
                        Catch ex As Exception
                            ' A code that is not a number (an empty attribute) is shown and ends
                            ' the click.
                            MsgBox(ex.Message, , My.Resources.atencion)
                            Return
                        Finally
                            Form1.mcBDA.CerrarBDA()
                        End Try
                        ' No row means the GIS code is not yet registered in APO_CUENCAS, so the
                        ' user is asked whether to add it.
                        If DTAux.Rows.Count = 0 Then 'Tras Localizar la subcuenca en la BD
                            If MsgBox(My.Resources.SubCuencaNoAnyadida, vbYesNo, My.Resources.atencion) = MsgBoxResult.Yes Then
                                Dim colum As String
                                Dim i As Integer = 0
                                ' Foreign columns are removed in place without advancing i, and
                                ' kept ones advance i. Example: ID, NAME, AREA, CODE, X with the
                                ' three names configured removes ID, steps over NAME, AREA and
                                ' CODE, then removes X and stops at three. The loop therefore
                                ' expects all three configured columns to be present.
                                While DT.Columns.Count > 3
                                    colum = DT.Columns.Item(i).ColumnName
                                    If colum = C_Name Then
                                        i += 1
                                    ElseIf colum = C_Area Then
                                        i += 1
                                    ElseIf colum = C_Code Then
                                        i += 1
                                    Else
                                        DT.Columns.RemoveAt(i)
                                    End If
                                End While
                                Try
                                    ' After NewCuencas inserts the row, the same code is queried
                                    ' again to get the CODIGO_CUENCA the database assigned.
                                    FormuGis.NewCuencas(DT)
                                    Form1.mcBDA.AbrirBDA()
                                    DTAux = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.CODIGO_CUENCA FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.COD_GIS)=" & CodigoGisSQL(DT.Rows(0)(C_Code)) & "));", False)
                                    Form1.mcBDA.CerrarBDA()
                                    Form1.mcBDA.AbrirBDA()
                                    Dim DTaux2 As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.* FROM(APO_CUENCAS)", False)
                                    Form1.mcBDA.CerrarBDA()
                                    ' The position of that code in the full APO_CUENCAS result
                                    ' becomes Form1.IndCuenca and then the combo index. If no row
                                    ' matches, IndCuenca keeps its previous value.
                                    For i = 0 To DTaux2.Rows.Count - 1
                                        If DTaux2.Rows(i)("CODIGO_CUENCA") = DTAux.Rows(0)("CODIGO_CUENCA").ToString Then
                                            Form1.IndCuenca = i
                                            Exit For
                                        End If
                                    Next i
                                    Try
                                        ' Any open InfoCuencas is closed first, so the Show below
                                        ' opens it again after the insert.
                                        For Each mifrm As Form In Application.OpenForms
                                            If UCase(mifrm.Name) = UCase("InfoCuencas") Then
                                                InfoCuencas.Close()
                                            End If
                                        Next
                                    Catch ex As Exception
                                        'nada
                                    End Try
                                    InfoCuencas.Show()
                                    ' PideInfo is True only while the combo selection is being set
                                    ' from here.
                                    PideInfo = True
                                    InfoCuencas.CB_SelectCuenca.SelectedIndex = Form1.IndCuenca
                                    PideInfo = False
                                Catch ex As Exception
                                    MsgBox(My.Resources.SubCuencaNoAgregada, , My.Resources.atencion)
                                    Return 'Por si no se introduce la subcuenca
                                End Try
                            Else
                                Return ' en caso de que no quiera añadirla
                            End If
                        Else
                            ' For an existing sub-basin the same position search runs, and any
                            ' error is swallowed without a message.
                            Try
                                Form1.mcBDA.AbrirBDA()
                                Dim DTaux2 As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.* FROM(APO_CUENCAS)", False)
                                Form1.mcBDA.CerrarBDA()
                                For i = 0 To DTaux2.Rows.Count - 1
                                    If DTaux2.Rows(i)("CODIGO_CUENCA") = DTAux.Rows(0)("CODIGO_CUENCA").ToString Then
                                        Form1.IndCuenca = i
                                        Exit For
                                    End If
                                Next i
                                Try
                                    ' Here PideInfo is raised before Show, while the new-basin
                                    ' branch raises it after Show.
                                    PideInfo = True
                                    InfoCuencas.Show()
                                    InfoCuencas.CB_SelectCuenca.SelectedIndex = Form1.IndCuenca
                                    PideInfo = False
                                Catch ex As Exception
                                    'nada
                                End Try
                            Catch ex As Exception
                                ' nada
                            End Try
                        End If
                    Else
                        MsgBox(My.Resources.Seleccionar1Subcuenca, , My.Resources.atencion)
                    End If
                End If
            Else
                MsgBox(My.Resources.AnyadirCapa, , My.Resources.atencion)
            End If
        End If

        ' This runs whether or not Opc_propiedad is set, once for each open form named AsigPDS,
        ' while the map has layers.
        For i = 0 To Application.OpenForms.Count - 1 'Pide la información por doble click
            If Application.OpenForms(i).Name = "AsigPDS" And Map1.Layers.Count > 0 Then
                SubCuencas = TryCast(Map1.Layers.Item(LayerSubCuencas), MapPolygonLayer)
                If SubCuencas Is Nothing Then
                    MsgBox(My.Resources.CapaNoPoligono, , My.Resources.atencion)
                Else
                    numsel = SubCuencas.Selection.Count
                    ' All checks are cleared first, so only the sub-basins in the current map
                    ' selection end up checked.
                    For j = 0 To AsigPDS.CLB_Subc.Items.Count - 1
                        AsigPDS.CLB_Subc.SetItemChecked(j, False)
                    Next

                    If numsel > 0 Then
                        ' One attribute row per selected feature, so row j matches feature j in
                        ' the loop below.
                        DT = CType(SubCuencas.Selection, DotSpatial.Data.IAttributeSource).GetAttributes(0, numsel) 'se toman los datos del shape
                        For j = 0 To numsel - 1
                            Form1.mcBDA.AbrirBDA()
                            ' One query per selected feature. A feature with no matching element,
                            ' or with a code that is not a number (shown), checks nothing, and only
                            ' the first returned name is used.
                            Dim DTAux As New DataTable
                            Try
                                DTAux = Form1.mcBDA.dtConsultaBD("SELECT TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.COD_GIS)=" & CodigoGisSQL(DT.Rows(j)(C_Code)) & ")) ORDER BY TAuxEscElem.CodElemento;", False)
                            Catch ex As Exception
                                MsgBox(ex.Message, , My.Resources.atencion)
                            Finally
                                Form1.mcBDA.CerrarBDA()
                            End Try
                            If DTAux.Rows.Count = 0 Then

                            Else
                                For i2 = 0 To AsigPDS.CLB_Subc.Items.Count - 1
                                    ' The list item is compared with the element name through late
                                    ' binding, and only the first matching item is checked.
                                    If AsigPDS.CLB_Subc.Items.Item(i2) = DTAux.Rows(0).Item(0) Then
                                        AsigPDS.CLB_Subc.SetItemChecked(i2, True)
                                        Exit For
                                    End If
                                Next i2
                            End If
                        Next j
                    End If
                End If

                ' The drainage-point list is only synchronised when a point layer index has been
                ' set.
                If LayerPDSuper <> -1 Then
                    PDSuperficiales = TryCast(Map1.Layers.Item(LayerPDSuper), MapPointLayer)
                    If PDSuperficiales Is Nothing Then
                        MsgBox(My.Resources.CapaNoPunto, , My.Resources.atencion)
                    Else
                        numsel = PDSuperficiales.Selection.Count
                        ' Clearing the list selection first means that no selected point, or
                        ' several, leave nothing selected.
                        AsigPDS.LB_PDS.SelectedIndex = -1 ' Deselecciona PDSuper

                        ' No selected point is silent, and more than one shows SoloUnPDS.
                        If numsel = 1 Then ' si ha seleccionado un solo punto
                            DT = CType(PDSuperficiales.Selection, DotSpatial.Data.IAttributeSource).GetAttributes(0, numsel) 'se toman los datos del shape
                            Form1.mcBDA.AbrirBDA()
                            ' Drainage points are matched through the C_CodeDesag column, not C_Code.
                            ' A code that is not a number is shown and selects nothing.
                            Dim DTAux As New DataTable
                            Try
                                DTAux = Form1.mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.Nombre_puntos_desague FROM APO_PUNTOS_DESAGUE WHERE (((APO_PUNTOS_DESAGUE.COD_GIS)=" & CodigoGisSQL(DT.Rows(0)(C_CodeDesag)) & "));", False)
                            Catch ex As Exception
                                MsgBox(ex.Message, , My.Resources.atencion)
                            Finally
                                Form1.mcBDA.CerrarBDA()
                            End Try
                            If DTAux.Rows.Count = 0 Then

                            Else
                                For i2 = 0 To AsigPDS.LB_PDS.Items.Count - 1
                                    ' As with the sub-basins, the first list entry equal to the
                                    ' returned name is selected.
                                    If AsigPDS.LB_PDS.Items.Item(i2) = DTAux.Rows(0).Item(0) Then
                                        AsigPDS.LB_PDS.SelectedIndex = i2
                                        Exit For
                                    End If
                                Next i2
                            End If
                        ElseIf numsel > 1 Then
                            MsgBox(My.Resources.SoloUnPDS, , My.Resources.atencion)
                        End If
                    End If
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Converts a numeric value or numeric text with the invariant culture, so the SQL literal
    ''' always uses a dot and no grouping. Example: Integer 15 gives "15", and text "15.50" gives
    ''' "15.50" because Decimal keeps the scale. Non-numeric text or DBNull throws, and each caller
    ''' shows that message.
    ''' </summary>
    Private Shared Function CodigoGisSQL(ByVal valor As Object) As String
        'El código GIS se compara como número en las consultas
        Return Convert.ToDecimal(valor, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Legend1_OrderChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub Legend1_DoubleClick(sender As Object, e As EventArgs)
        Try

        Catch ex As Exception

        End Try
    End Sub


    Private Sub Map1_Click(sender As Object, e As EventArgs) Handles Map1.MouseClick
    End Sub

    ''' <summary>
    ''' Selects, from the sub-basin layer, the feature whose C_Code attribute equals codgis, centres
    ''' the map on it and zooms out in steps that depend on the layer size.
    ''' </summary>
    Public Sub SeleccionarSubcuenca(ByVal codgis As Integer)
        'Selecciona subcuenca del área de cuencas asociadas
        'Solo se podra hacer si esta cargada la capa de subcuencas
        Dim SubCuencas As MapPolygonLayer = TryCast(Map1.Layers.Item(LayerSubCuencas), MapPolygonLayer)
        If SubCuencas Is Nothing Then 'La capa no está en el TOC
            MsgBox(My.Resources.CapaNoPoligono, , My.Resources.atencion)
            Return
        Else
            ' The value -1 clears the selection instead of searching.
            If codgis <> -1 Then 'Para no mostrar el Error "No encontrada" cuando accede al formulario.
                ' The filter is built from the column name and the number. Example: C_Code holding
                ' X and codgis 12 gives "X = 12".
                SubCuencas.SelectByAttribute(C_Code & " = " & codgis)
                SubCuencas.ZoomToSelectedFeatures()
                ' The zoom-out count uses every feature in the layer, not the selection: 1 to 19
                ' gives 1, 20 to 49 gives 2, 50 or more gives 3, and an empty layer gives 0.
                ' Example: 35 sub-basins give two zoom-outs.
                Dim NumSubCuencas As Integer = SubCuencas.DataSet.DataTable.Rows.Count
                Dim MasZoom As Integer = 0
                If NumSubCuencas > 0 And NumSubCuencas < 20 Then
                    MasZoom = 1
                End If
                If NumSubCuencas > 19 And NumSubCuencas < 50 Then
                    MasZoom = 2
                End If
                If NumSubCuencas > 49 Then
                    MasZoom = 3
                End If
                ' Each ZoomOut widens the view around the selection, so larger layers show more
                ' neighbouring sub-basins.
                For i = 0 To MasZoom - 1
                    Me.Map1.ZoomOut()
                Next
            Else
                SubCuencas.ClearSelection()
            End If
        End If
    End Sub

End Class
