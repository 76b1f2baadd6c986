''' <summary>
''' Shows and edits the setup of one sub-basin picked from Form1.Dt_NomCuencas: its input columns
''' for precipitation, ETP and temperature, adjustment factors, outlet point, aquifer, hydrological
''' model and snow model, plus the parameter and state-variable values of both models. General reads
''' the APO_CUENCAS row into the controls. GuardaGeneral writes the controls back and, when a model
''' changed, replaces that basin's parameters and state variables with the defaults of the new
''' model. Leaving the General tab saves it and loads the grids through Parametros and
''' ParametrosNieve; leaving a grid tab, clicking the basin selector or closing the form writes grid
''' values through GuardaParam. The shared flags hayError and guardado decide whether those saves
''' run, and combo indexes map directly onto stored codes (model index plus one, snow index as is, 0
''' meaning none).
''' </summary>
Public Class InfoCuencas

    ''' <summary>
    ''' Holds the APO_CUENCAS row of the chosen basin. General, Parametros and ParametrosNieve
    ''' refill it, and the basin-change handler reads COD_GIS from it.
    ''' </summary>
    Public Dt_InfoGeneral As DataTable
    ''' <summary>
    ''' Grid tables for the hydrological model (TIPO_MODELO 0): parameter rows and state-variable
    ''' rows. Parametros binds them to DG_Param and DG_VE, and GuardaParam writes them back.
    ''' </summary>
    Public Dt_InfoParam, Dt_InfoVD As DataTable
    ''' <summary>
    ''' Dt_Acuiferos and Dt_Desagues are filled by CargaCombox. Dt_ParamNieve and Dt_InfoVDNieve are
    ''' the snow-model (TIPO_MODELO 1) counterparts of Dt_InfoParam and Dt_InfoVD.
    ''' </summary>
    Dim Dt_Acuiferos, Dt_Desagues, Dt_ParamNieve, Dt_InfoVDNieve As DataTable
    ''' <summary>
    ''' CodElemento of the selected basin. Every query in General, Parametros, ParametrosNieve and
    ''' GuardaParam filters on it.
    ''' </summary>
    Dim CodigoElegido As Integer
    ''' <summary>
    ''' Model code last read from the database, with 0 meaning no model. GuardaGeneral compares the
    ''' chosen code against it to decide whether to reset parameters, so it must be refreshed after
    ''' every save.
    ''' </summary>
    Dim Modelo_prev As Integer
    ''' <summary>
    ''' Snow model code last read from the database, with 0 meaning none. GuardaGeneral compares
    ''' against it the same way as Modelo_prev.
    ''' </summary>
    Dim Modelo_prevNieve As Integer
    ''' <summary>
    ''' Basin code that GuardaGeneral reads again from the selector, used for its UPDATE, DELETEs
    ''' and INSERTs.
    ''' </summary>
    Dim codCuenca As Integer
    ''' <summary>
    ''' Set by the four grid DataError handlers and by hovering over the selector while a cell is
    ''' being edited. Each save path that finds it set skips its work and clears it back to False.
    ''' </summary>
    Public hayError As Boolean = False
    ''' <summary>
    ''' Set to True right after a basin change, and back to False by the tab Leave handlers. While
    ''' True, grid saves are skipped: the grids still hold the previous basin's rows but
    ''' CodigoElegido already names the new one, so GuardaParam would write them to the wrong basin.
    ''' </summary>
    Dim guardado As Boolean = False

    ''' <summary>
    ''' Fills the selector in the same order as the Form1.Dt_NomCuencas rows, so a selector index is
    ''' also a row index; the basin-change handler and GuardaGeneral rely on this.
    ''' </summary>
    Private Sub InfoCuencas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'coloca en el bucle los nombres de las cuencas
        Dim ind As Integer = 0

        CB_SelectCuenca.Items.Clear()
        For Each fila As DataRow In Form1.Dt_NomCuencas.Rows
            CB_SelectCuenca.Items.Insert(ind, fila("NomElem"))
            ind = ind + 1
        Next

        'Oculta las fichas de los parámetros y las variables de estado
        TB_Param.Parent = Nothing
        ' Clearing Parent detaches the grid tab pages from TC_Cuencas. The CB_Model and CB_Nieve
        ' handlers attach them again once a model is chosen.
        TB_ParamNieve.Parent = Nothing
        ' Must run before SelectedIndex is set below. That assignment raises SelectedIndexChanged,
        ' and General then sets indexes on the combos this call fills.
        CargaCombox()

        'Carga los datos de la cuenca indicada
        CB_SelectCuenca.SelectedIndex = Form1.IndCuenca

        ' Spanish puts the resource text before the basin name; other languages put it after.
        If My.Settings.Idioma = "es" Then 'Para corregir el orden de las palabras
            Label1.Text = My.Resources.InfoSubcuenca & CB_SelectCuenca.SelectedItem
        Else
            Label1.Text = CB_SelectCuenca.SelectedItem & My.Resources.InfoSubcuenca
        End If

    End Sub

    ''' <summary>
    ''' hayError is checked twice: first for a DataError left from an earlier edit, then for one
    ''' raised by the commits below. Either way the close is cancelled and nothing is saved.
    ''' </summary>
    Private Sub InfoCuencas_UnLoad(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If hayError Then
            hayError = False 'la bandera puede haber quedado encendida
            e.Cancel = True 'evitamos que se cierre
            Exit Sub
        End If

        TopMost = False
        ' CommitEdit pushes a cell still being edited into its bound DataTable, so GuardaTodo
        ' saves the typed value too.
        Try
            DG_Param.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_VE.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Catch ex As Exception
            'si no estamos eb modo edicion salta una excepcion aunque no
            'hagamos nada.. una chapuza... pero funciona.
            'esta excepsion no se dispara en la otra parte de la resma auque
            'sea igual...
        End Try
        ' The snow grids are committed in their own Try, so an exception from the first pair does
        ' not stop these commits.
        Try
            DG_ParamNieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_VENieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Catch ex As Exception
            'si no estamos eb modo edicion salta una excepcion aunque no
            'hagamos nada.. una chapuza... pero funciona.
            'esta excepsion no se dispara en la otra parte de la resma auque
            'sea igual...
        End Try
        ' A commit above may have fired DataError, which sets hayError.
        If hayError Then
            hayError = False 'la bandera puede haber quedado encendida
            e.Cancel = True 'evitamos que se cierre
            Exit Sub
        End If


        ' Runs only when no commit raised a DataError.
        GuardaTodo()

    End Sub

    Private Sub CB_SelectCuenca_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SelectCuenca.SelectedIndexChanged
        'Cambia los datos al seleccionar otra cuenca
        Dim ind As Integer = CB_SelectCuenca.SelectedIndex
        ' The selector index works directly as a row index because InfoCuencas_Load filled the
        ' items in row order.
        CodigoElegido = Form1.Dt_NomCuencas.Rows(ind).Item("CodElemento")

        ' Only the General tab controls are refreshed here. The grids are reloaded for the new
        ' basin when TB_General is left.
        General()

        ' The map is synced only when a form named FormGIS is open and its Gis1 is not in PideInfo
        ' mode.
        For Each frm As Form In Application.OpenForms
            If UCase(frm.Name) = UCase("FormGIS") Then
                Dim codGis As Integer = -1
                If FormGIS.Gis1.PideInfo = False Then
                    Try
                        ' codGis stays -1 when the basin row has no COD_GIS value.
                        codGis = Dt_InfoGeneral.Rows(0).Item("COD_GIS")
                    Catch ex As Exception
                        'el tío no tiene geometrías en el sig
                    End Try

                    Dim hayPoligonos As Boolean = False
                    For i = 0 To FormGIS.Gis1.Map1.Layers.Count - 1
                        Try
                            ' CType throws for layers that are not polygon layers, and the Catch
                            ' skips them, so hayPoligonos is set by the first polygon layer found.
                            If CType(FormGIS.Gis1.Map1.Layers(i), DotSpatial.Controls.MapPolygonLayer) IsNot Nothing Then
                                hayPoligonos = True
                                Exit For
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    ' Exit For leaves the loop over open forms, so with no polygon layer on the
                    ' map nothing is selected.
                    If hayPoligonos = False Then Exit For
                    ' After LlamarFormInfo, the layer and column choices FormGIS reports are
                    ' copied into Gis1 before the basin polygon is selected by codGis. codGis can
                    ' still be -1 at that point.
                    FormGIS.LlamarFormInfo()
                    If FormGIS.NewInfoAgregar Then
                        FormGIS.Gis1.LayerSubCuenc = FormGIS.numLayer
                        FormGIS.Gis1.ColumName = FormGIS.C_name
                        FormGIS.Gis1.ColumArea = FormGIS.C_area
                        FormGIS.Gis1.ColumCode = FormGIS.C_code
                        FormGIS.Gis1.SeleccionarSubcuenca(codGis)
                    End If
                End If
            End If
        Next

        ' Blocks grid saves until a tab is left, since the grids still show the previous basin
        ' (see the field).
        guardado = True
        'Regresa al primer Tap
        TC_Cuencas.SelectedTab = TB_General

    End Sub

    ''' <summary>
    ''' A click comes before a new basin is picked. Pending edits are committed and everything is
    ''' saved while CodigoElegido still names the current basin.
    ''' </summary>
    Private Sub CB_SelectCuenca_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SelectCuenca.Click

        Try
            DG_Param.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_VE.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Catch ex As Exception
            'si no estamos eb modo edicion salta una excepcion aunque no
            'hagamos nada.. una chapuza... pero funciona.
            'esta excepsion no se dispara en la otra parte de la resma auque
            'sea igual...
        End Try
        Try
            DG_ParamNieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_VENieve.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Catch ex As Exception
            'si no estamos eb modo edicion salta una excepcion aunque no
            'hagamos nada.. una chapuza... pero funciona.
            'esta excepsion no se dispara en la otra parte de la resma auque
            'sea igual...
        End Try
        ' Set either by a DataError raised by the commits above or by CB_SelectCuenca_hover
        ' finding a cell in edit. The save is skipped and the flag cleared.
        If hayError Then
            hayError = False 'la bandera puede haber quedado encendida
            Exit Sub
        End If

        GuardaTodo()

    End Sub

    ''' <summary>
    ''' Marks hayError when any grid's current cell is in edit mode, so the click that follows skips
    ''' GuardaTodo. A grid with no current cell makes CurrentCell Nothing; the exception that
    ''' follows is swallowed, and the snow grids are still checked in the second Try.
    ''' </summary>
    Private Sub CB_SelectCuenca_hover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SelectCuenca.MouseHover
        Try
            If DG_Param.CurrentCell.IsInEditMode Then
                hayError = True
                Exit Sub
            Else
                If DG_VE.CurrentCell.IsInEditMode Then
                    hayError = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            If DG_ParamNieve.CurrentCell.IsInEditMode Then
                hayError = True
                Exit Sub
            Else
                If DG_VENieve.CurrentCell.IsInEditMode Then
                    hayError = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Index -1 means no model, so the parameter tab is hidden.
    ''' </summary>
    Private Sub CB_Model_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Model.SelectedIndexChanged
        'Activa y desactiva las opciones de obtención de caudales
        If CB_Model.SelectedIndex = -1 Then
            TB_Param.Parent = Nothing
        Else
            TB_Param.Parent = TC_Cuencas
            If CB_Nieve.SelectedIndex > 0 Then
                ' Detaching and reattaching the snow tab appends it again at the end of
                ' TC_Cuencas, after TB_Param.
                TB_ParamNieve.Parent = Nothing
                TB_ParamNieve.Parent = TC_Cuencas
            End If
            ' The tab title shows the chosen model name after the resource text.
            TB_Param.Text = My.Resources.Parametros + CB_Model.SelectedItem.ToString
        End If
    End Sub

    Private Sub CB_Nieve_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Nieve.SelectedIndexChanged
        ' Index 0 is the "Ninguno" entry added by CargaCombox, so no snow tab is shown.
        If CB_Nieve.SelectedIndex = 0 Then
            TB_ParamNieve.Parent = Nothing
        Else
            ' The page is detached first so that reattaching always appends it at the end, even
            ' when it was already shown.
            TB_ParamNieve.Parent = Nothing
            TB_ParamNieve.Parent = TC_Cuencas
            TB_ParamNieve.Text = My.Resources.Parametros + CB_Nieve.SelectedItem.ToString
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every combo. Only the item positions matter, because General selects by index and
    ''' GuardaGeneral stores indexes as codes.
    ''' </summary>
    Public Sub CargaCombox()
        CB_Precip.Items.Clear()
        CB_ETP.Items.Clear()
        CB_Temp.Items.Clear()
        CB_Acuif.Items.Clear()
        CB_Desague.Items.Clear()
        CB_Model.Items.Clear()
        CB_Nieve.Items.Clear()

        ' A "none" entry sits at 0, so file column i lands at index i, matching COL_PRECIP. For
        ' example, ColumPrecip {"A","B"} gives [none, A, B], and COL_PRECIP 2 selects "B".
        If Form1.ColumPrecip IsNot Nothing Then
            Dim TamPrecip As Integer = Form1.ColumPrecip.Length
            CB_Precip.Items.Insert(0, My.Resources.CBNinguna)
            For i = 1 To TamPrecip
                CB_Precip.Items.Insert(i, Form1.ColumPrecip(i - 1))
            Next
            BT_Tools1.Visible = False
        Else
            CB_Precip.Items.Insert(0, "No Archivo")
            BT_Tools1.Visible = True
        End If

        If Form1.ColumETP IsNot Nothing Then
            Dim TamETP As Integer = Form1.ColumETP.Length
            CB_ETP.Items.Insert(0, My.Resources.CBNinguna)
            For i = 1 To TamETP
                CB_ETP.Items.Insert(i, Form1.ColumETP(i - 1))
            Next
            BT_Tools2.Visible = False
        Else
            CB_ETP.Items.Insert(0, "No Archivo")
            BT_Tools2.Visible = True
        End If

        ' Temperature always gets the "none" entry, even without a file, so General can select 0
        ' whatever the stored value is.
        CB_Temp.Items.Insert(0, My.Resources.CBNinguna)
        If Form1.ColumTemp IsNot Nothing Then
            Dim TamTemp = Form1.ColumTemp.Length
            For i = 1 To TamTemp
                CB_Temp.Items.Insert(i, Form1.ColumTemp(i - 1))
            Next
        End If
        ' Aquifer and outlet rows go in at index row+1 behind a "none" item. General and
        ' GuardaGeneral search their tables expecting that layout.
        Dim ind As Integer = 1
        'Carga los acuíferos
        Dt_Acuiferos = Form1.mcBDA.dtConsultaBD("SELECT * FROM APO_ACUIFEROS", False)
        CB_Acuif.Items.Insert(0, My.Resources.CBNinguno)
        For Each fila As DataRow In Dt_Acuiferos.Rows
            CB_Acuif.Items.Insert(ind, fila("Nombre_acuifero"))
            ind = ind + 1
        Next

        'Carga los puntos de desague
        ind = 1
        Dt_Desagues = Form1.mcBDA.dtConsultaBD("SELECT * FROM APO_PUNTOS_DESAGUE", False)
        CB_Desague.Items.Insert(0, My.Resources.CBNinguno)
        For Each fila As DataRow In Dt_Desagues.Rows
            CB_Desague.Items.Insert(ind, fila("Nombre_puntos_desague"))
            ind = ind + 1
        Next

        'Carga los modelos
        ind = 0
        Dim Dt_ModHid As System.Data.DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_TIPO_MODELO.NOMBRE_TIPO_MODELO FROM(APO_TIPO_MODELO) WHERE (((APO_TIPO_MODELO.TIPO_MODELO)=0)) ORDER BY APO_TIPO_MODELO.CODIGO_TIPO_MODELO;", False)
        For Each fila As DataRow In Dt_ModHid.Rows
            CB_Model.Items.Insert(ind, fila("NOMBRE_TIPO_MODELO"))
            ind = ind + 1
        Next

        ' Snow models follow a "Ninguno" item at 0, so the index itself is used as the snow model
        ' code.
        ind = 1
        Dim Dt_ModNieve As System.Data.DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_TIPO_MODELO.NOMBRE_TIPO_MODELO FROM(APO_TIPO_MODELO) WHERE (((APO_TIPO_MODELO.TIPO_MODELO)=1)) ORDER BY APO_TIPO_MODELO.CODIGO_TIPO_MODELO;", False)
        CB_Nieve.Items.Insert(0, "Ninguno")
        For Each fila As DataRow In Dt_ModNieve.Rows
            CB_Nieve.Items.Insert(ind, fila("NOMBRE_TIPO_MODELO"))
            ind = ind + 1
        Next

    End Sub

    ''' <summary>
    ''' Reads the APO_CUENCAS row for CodigoElegido into the controls and refreshes Modelo_prev and
    ''' Modelo_prevNieve. The loop runs once per matching row; with no row the controls keep their
    ''' previous values.
    ''' </summary>
    Public Sub General()
        'Coloca la información de la configuración general de la cuenca seleccionada

        Form1.mcBDA.AbrirBDA()
        Dt_InfoGeneral = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.* FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & CodigoElegido & "));", False)
        Form1.mcBDA.CerrarBDA()

        For Each fila As DataRow In Dt_InfoGeneral.Rows
            TB_Superficie.Text = fila("SUPERFICIE_CUENCA")
            'Carga las columnas que hay en los archivos
            If Form1.ColumPrecip IsNot Nothing Then
                ' A stored column beyond the current file's column count makes the SelectedIndex
                ' assignment throw. The selection then falls back to none and the user is warned.
                Try
                    CB_Precip.SelectedIndex = fila("COL_PRECIP")
                Catch ex As Exception
                    CB_Precip.SelectedIndex = 0
                    MsgBox(My.Resources.PreciptModificadas, MsgBoxStyle.OkOnly, My.Resources.atencion)
                End Try
            Else
                CB_Precip.SelectedIndex = 0
            End If
            If Form1.ColumETP IsNot Nothing Then
                Try
                    CB_ETP.SelectedIndex = fila("COL_EVAPO")
                Catch ex As Exception
                    CB_ETP.SelectedIndex = 0
                    MsgBox(My.Resources.ETPmodificads, MsgBoxStyle.OkOnly, My.Resources.atencion)
                End Try
            Else
                CB_ETP.SelectedIndex = 0
            End If

            Try
                'Puesto esto porque se pueden aportar archivos de temperatura con las estaciones que uno quiera hacer el estudio
                CB_Temp.SelectedIndex = fila("COL_TEMP")
            Catch ex As Exception
                CB_Temp.SelectedIndex = 0
                ' A count of 1 means only the "none" item exists, so no temperature file is loaded
                ' and there is nothing to warn about.
                If CB_Temp.Items.Count <> 1 Then
                    MsgBox(My.Resources.TempModificadas, MsgBoxStyle.OkOnly, My.Resources.atencion)
                End If
            End Try

            CB_Parciales.SelectedIndex = fila("RES_PARCIALES")

            Dim ident As Integer = 0
            'Carga los puntos de desague
            If Not fila("COD_DESAGUE_SUP") = 0 Then
                Form1.mcBDA.AbrirBDA()
                Dim Desagues As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.* FROM(APO_PUNTOS_DESAGUE);", False)
                Form1.mcBDA.CerrarBDA()

                ident = 1
                For Each fld As DataRow In Desagues.Rows
                    If fld("Cod_puntos_desague") = fila("COD_DESAGUE_SUP") Then Exit For
                    ident = ident + 1
                Next
            End If
            CB_Desague.SelectedIndex = ident

            TB_Prec.Text = fila("AJ_PRECIP")
            TB_ETP.Text = fila("AJ_ETP")
            TB_Temp.Text = fila("AJ_TEMP")

            Try
                ' A Null TIPO_MODELO_CUENCA gives an empty string, which VB treats as equal to
                ' Nothing, so no model is selected. A stored 2 selects index 1. The Catch covers
                ' codes with no matching item.
                If fila("TIPO_MODELO_CUENCA").ToString = Nothing Then
                    CB_Model.SelectedIndex = -1
                    Modelo_prev = 0
                Else
                    CB_Model.SelectedIndex = fila("TIPO_MODELO_CUENCA") - 1
                    Modelo_prev = fila("TIPO_MODELO_CUENCA")
                End If
            Catch ex As Exception
                CB_Model.SelectedIndex = -1
                Modelo_prev = 0
            End Try

            ' The snow code is used directly as the index; 0 is "Ninguno".
            CB_Nieve.SelectedIndex = fila("TIPO_MODELO_NIEVE")
            Modelo_prevNieve = fila("TIPO_MODELO_NIEVE")

            ident = 0
            ' The aquifer is placed by the same position search as the outlet above, with 0
            ' meaning none.
            If Not fila("COD_ACUIF_DESAGUE") = 0 Then
                'coloca el acuífero
                Form1.mcBDA.AbrirBDA()
                Dim Acu As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_ACUIFEROS.* FROM(APO_ACUIFEROS);", False)
                Form1.mcBDA.CerrarBDA()

                ident = 1
                For Each fld As DataRow In Acu.Rows
                    If fld("Cod_acuifero") = fila("COD_ACUIF_DESAGUE") Then Exit For
                    ident = ident + 1
                Next
            End If
            CB_Acuif.SelectedIndex = ident
        Next

    End Sub

    ''' <summary>
    ''' Writes the General tab to APO_CUENCAS for the basin in the selector. It resets the model
    ''' rows when a model changed, then calls General so the controls and Modelo_prev values match
    ''' what was stored.
    ''' </summary>
    Public Sub GuardaGeneral()

        'Obtiene el código de la cuenca seleccionada
        codCuenca = Form1.Dt_NomCuencas.Rows(CB_SelectCuenca.SelectedIndex).Item("CodElemento")

        Dim Supf As Double
        ' An empty surface is warned about and stored as 0. Any other text goes through VB's
        ' implicit String-to-Double conversion.
        If TB_Superficie.Text = "" Then
            MsgBox(My.Resources.ValorSuper)
            Supf = 0
        Else
            Supf = TB_Superficie.Text
        End If

        ' Column selections are stored as their combo indexes, with 0 meaning none, following the
        ' CargaCombox layout.
        Dim ColPrecip As Integer = CB_Precip.SelectedIndex
        Dim ColETP As Integer = CB_ETP.SelectedIndex
        Dim ColTemp As Integer = CB_Temp.SelectedIndex
        Dim ResPar As Integer = CB_Parciales.SelectedIndex

        Dim ID_Desague As Integer = 0
        ' The outlet code is found by its displayed name. With duplicate names the last matching
        ' row wins, since the loop does not stop.
        If CB_Desague.SelectedIndex <> 0 Then
            Form1.mcBDA.AbrirBDA()
            Dim Dt_Desag As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.* FROM(APO_PUNTOS_DESAGUE);", False)
            Form1.mcBDA.CerrarBDA()

            For Each fila As DataRow In Dt_Desag.Rows
                If fila("Nombre_puntos_desague") = CB_Desague.SelectedItem.ToString Then ID_Desague = fila("Cod_puntos_desague")
            Next
        End If

        Dim AjPrec, AjEva, AjTemp As Double
        ' Empty precipitation and ETP adjustments are warned about and default to 1.
        If TB_Prec.Text = "" Then
            MsgBox(My.Resources.ValorAJPrec)
            AjPrec = 1
        Else
            AjPrec = TB_Prec.Text
        End If
        If TB_ETP.Text = "" Then
            MsgBox(My.Resources.ValorAJETP)
            AjEva = 1
        Else
            AjEva = TB_ETP.Text
        End If
        ' Only when a temperature entry is selected does an empty field fall back to 1. Otherwise
        ' the text is converted as it is.
        If Not CB_Temp.SelectedIndex = -1 Then 'asi cuando la temperatura es a nivel de sub.
            If TB_Temp.Text = "" Then
                MsgBox(My.Resources.ValorAJTemp)
                AjTemp = 1
            Else
                AjTemp = TB_Temp.Text
            End If
        Else
            AjTemp = TB_Temp.Text
        End If

        ' Index -1 becomes 0 and is written as SQL Null. Index 1 becomes code 2.
        Dim Model As Integer = CB_Model.SelectedIndex + 1
        Dim ModeloSQL As Object

        If Model = 0 Then
            ModeloSQL = "Null"
        Else
            ModeloSQL = Model
        End If

        Dim Nieve As Integer
        ' Snow index 0 ("Ninguno") is stored as 0, and any other index is stored as the code
        ' itself.
        If CB_Nieve.SelectedIndex = 0 Then
            Nieve = 0
        Else
            Nieve = CB_Nieve.SelectedIndex
        End If

        Dim ID_AcuDesague As Integer = 0
        If Not CB_Acuif.SelectedIndex = 0 Then
            Form1.mcBDA.AbrirBDA()
            Dim Dt_Acuif As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_ACUIFEROS.* FROM(APO_ACUIFEROS);", False)
            Form1.mcBDA.CerrarBDA()

            For Each fila As DataRow In Dt_Acuif.Rows
                If fila("Nombre_acuifero") = CB_Acuif.SelectedItem.ToString Then ID_AcuDesague = fila("Cod_acuifero")
            Next
        End If

        Dim ConsultaSQL As String = ""
        Form1.mcBDA.AbrirBDA()

        ' Double values pass through FuncionesEspeciales.NumeroSQL; the integer codes are
        ' concatenated as they are.
        ConsultaSQL = "UPDATE APO_CUENCAS SET APO_CUENCAS.SUPERFICIE_CUENCA = " & FuncionesEspeciales.NumeroSQL(Supf) & ", APO_CUENCAS.COL_PRECIP = " & ColPrecip & ", APO_CUENCAS.COL_EVAPO = " & ColETP & ", APO_CUENCAS.COL_TEMP = " & ColTemp & ", APO_CUENCAS.RES_PARCIALES = " & ResPar & ", APO_CUENCAS.AJ_PRECIP = " & FuncionesEspeciales.NumeroSQL(AjPrec) & ", APO_CUENCAS.AJ_ETP = " & FuncionesEspeciales.NumeroSQL(AjEva) & ", APO_CUENCAS.AJ_TEMP = " & FuncionesEspeciales.NumeroSQL(AjTemp) & ", APO_CUENCAS.TIPO_MODELO_CUENCA = " & ModeloSQL & ", APO_CUENCAS.TIPO_MODELO_NIEVE = " & Nieve & ", APO_CUENCAS.COD_DESAGUE_SUP = " & ID_Desague & ", APO_CUENCAS.COD_ACUIF_DESAGUE = " & ID_AcuDesague & " WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & codCuenca & "));"

        Form1.mcBDA.dtConsultaBD(ConsultaSQL, False)

        'Si cambia el modelo hidrológico hay que actualizar los parámetros y las variables de estado
        If Model <> Modelo_prev Then
            'primero hay que borrar las que hubiera
            Form1.mcBDA.dtConsultaBD("DELETE APO_PARAMETROS.* FROM APO_PARAMETROS WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & codCuenca & ") AND ((APO_PARAMETROS.TIPO_MODELO)=0));", False)
            Form1.mcBDA.dtConsultaBD("DELETE APO_VAR_ESTADO.* FROM APO_VAR_ESTADO WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & codCuenca & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=0));", False)

            'Obtiene los parámetros del modelo
            ConsultaSQL = ""
            ' Reached only when Model differs from Modelo_prev. Example: 2 loaded and 3 chosen.
            ' The basin's TIPO_MODELO 0 rows were just deleted, and one row per definition of
            ' model 3 is inserted with its VALORES_DEFECTO, so values edited for the old model are
            ' lost. With Model 0 no definitions match and the basin keeps none.
            Dim Dt_ModelParam As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_PARAMETROS.* FROM APO_DEF_PARAMETROS WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & Model & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=0));", False)
            For Each fila As DataRow In Dt_ModelParam.Rows
                ConsultaSQL = "INSERT INTO APO_PARAMETROS(CODIGO_CUENCA, CODIGO_PARAMETRO, VALOR_PARAMETRO, TIPO_MODELO) VALUES "
                ConsultaSQL = ConsultaSQL & "(" & codCuenca & ", " & fila("CODIGO_PARAMETRO") & " ," & FuncionesEspeciales.NumeroSQL(fila("VALORES_DEFECTO")) & " ,0)"
                Form1.mcBDA.InserSQL2(ConsultaSQL)
            Next

            'Obtiene las variables de estado
            Dim Dt_ModelVE As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_VAR_ESTADO.* FROM APO_DEF_VAR_ESTADO WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & Model & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=0));", False)
            For Each fila As DataRow In Dt_ModelVE.Rows
                ConsultaSQL = "INSERT INTO APO_VAR_ESTADO(CODIGO_CUENCA, CODIGO_VARIABLE_ESTADO, VALOR_VARIABLE_ESTADO, TIPO_MODELO) VALUES "
                ConsultaSQL = ConsultaSQL & "(" & codCuenca & ", " & fila("CODIGO_VARIABLE_ESTADO") & " ," & FuncionesEspeciales.NumeroSQL(fila("VALORES_DEFECTO")) & " ,0)"
                Form1.mcBDA.InserSQL2(ConsultaSQL)
            Next

        End If

        'Cambiando el modelo para la nieve
        If Nieve <> Modelo_prevNieve Then
            'borra los antiguos

            Form1.mcBDA.dtConsultaBD("DELETE APO_PARAMETROS.* FROM APO_PARAMETROS WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & codCuenca & ") AND ((APO_PARAMETROS.TIPO_MODELO)=1));", False)
            Form1.mcBDA.dtConsultaBD("DELETE APO_VAR_ESTADO.* FROM APO_VAR_ESTADO WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & codCuenca & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=1));", False)

            ' Same reset for the snow model under TIPO_MODELO 1. Nieve 0 leaves the basin with no
            ' snow rows.
            Dim Dt_ModelParamN As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_PARAMETROS.* FROM APO_DEF_PARAMETROS WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & Nieve & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=1));", False)
            For Each fila As DataRow In Dt_ModelParamN.Rows
                ConsultaSQL = "INSERT INTO APO_PARAMETROS(CODIGO_CUENCA, CODIGO_PARAMETRO, VALOR_PARAMETRO, TIPO_MODELO) VALUES "
                ConsultaSQL = ConsultaSQL & "(" & codCuenca & ", " & fila("CODIGO_PARAMETRO") & " ," & FuncionesEspeciales.NumeroSQL(fila("VALORES_DEFECTO")) & " ,1)"
                Form1.mcBDA.InserSQL2(ConsultaSQL)
            Next

            'Obtiene las variables de estado
            Dim Dt_ModelVE As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_VAR_ESTADO.* FROM APO_DEF_VAR_ESTADO WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & Nieve & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=1));", False)
            For Each fila As DataRow In Dt_ModelVE.Rows
                ConsultaSQL = "INSERT INTO APO_VAR_ESTADO(CODIGO_CUENCA, CODIGO_VARIABLE_ESTADO, VALOR_VARIABLE_ESTADO, TIPO_MODELO) VALUES "
                ConsultaSQL = ConsultaSQL & "(" & codCuenca & ", " & fila("CODIGO_VARIABLE_ESTADO") & " ," & FuncionesEspeciales.NumeroSQL(fila("VALORES_DEFECTO")) & " ,1)"
                Form1.mcBDA.InserSQL2(ConsultaSQL)
            Next

        End If

        Form1.mcBDA.CerrarBDA()

        ' Reloading refreshes Modelo_prev and Modelo_prevNieve from the database. Without it, the
        ' next save would see the old codes and reset the parameters again.
        General()

    End Sub

    ''' <summary>
    ''' Saves the grids, then the General tab. The order matters: if the model changed,
    ''' GuardaGeneral replaces the rows afterwards with the new model's defaults, so grid values
    ''' from the old model cannot overwrite them.
    ''' </summary>
    Sub GuardaTodo()
        If CB_Model.SelectedIndex > -1 Then
            ' A pending error aborts the whole save, General tab included, and clears the flag.
            If hayError Then
                hayError = False 'la bandera puede haber quedado encendida
                Exit Sub
            End If
            Try 'Este guardado cuando sale de los parámetros
                If Not guardado Then
                    ' AcceptChanges only marks rows unchanged; GuardaParam writes every row in any
                    ' case. Exceptions, such as tables not yet loaded because the General tab was
                    ' never left, are swallowed.
                    Call Dt_InfoParam.AcceptChanges()
                    Call Dt_InfoVD.AcceptChanges()
                    Call GuardaParam(Dt_InfoParam, Dt_InfoVD)
                End If
            Catch ex As Exception
                Exit Try
            End Try
        End If
        ' Snow grids are saved only when a snow model is chosen, with the same error and guardado
        ' checks.
        If CB_Nieve.SelectedIndex > 0 Then
            If hayError Then
                hayError = False 'la bandera puede haber quedado encendida
                Exit Sub
            End If
            Try
                If Not guardado Then
                    Call Dt_ParamNieve.AcceptChanges()
                    Call Dt_InfoVDNieve.AcceptChanges()
                    Call GuardaParam(Dt_ParamNieve, Dt_InfoVDNieve)
                End If
            Catch ex As Exception
            End Try
        End If
        ' Always reached unless hayError was set.
        Call GuardaGeneral()

    End Sub

    ''' <summary>
    ''' Loads the parameters and state variables stored for CodigoElegido under hydrological model
    ''' code model, joined with their definitions for names, units and descriptions.
    ''' </summary>
    Sub Parametros(ByVal model As Integer)
        'Imprime los parámetros y las variables de estado del modelo
        Form1.mcBDA.AbrirBDA()

        Dt_InfoGeneral = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.* FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & CodigoElegido & "));", False)
        Dt_InfoParam = Form1.mcBDA.dtConsultaBD("SELECT APO_PARAMETROS.CODIGO_CUENCA, APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO, APO_PARAMETROS.TIPO_MODELO, APO_PARAMETROS.CODIGO_PARAMETRO, APO_DEF_PARAMETROS.NOMBRE_PARAMETRO, APO_PARAMETROS.VALOR_PARAMETRO, APO_DEF_PARAMETROS.UNIDADES, APO_DEF_PARAMETROS.NOMBRE_LARGO FROM APO_PARAMETROS INNER JOIN APO_DEF_PARAMETROS ON (APO_PARAMETROS.TIPO_MODELO = APO_DEF_PARAMETROS.TIPO_MODELO) AND (APO_PARAMETROS.CODIGO_PARAMETRO = APO_DEF_PARAMETROS.CODIGO_PARAMETRO) WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & CodigoElegido & ") AND ((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & model & ") AND ((APO_PARAMETROS.TIPO_MODELO)=0));", False)
        Dt_InfoVD = Form1.mcBDA.dtConsultaBD("SELECT APO_VAR_ESTADO.CODIGO_CUENCA, APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO, APO_VAR_ESTADO.TIPO_MODELO, APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO, APO_DEF_VAR_ESTADO.NOMBRE_VARIABLE_ESTADO, APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO, APO_DEF_VAR_ESTADO.UNIDADES, APO_DEF_VAR_ESTADO.NOMBRE_LARGO FROM APO_VAR_ESTADO INNER JOIN APO_DEF_VAR_ESTADO ON (APO_VAR_ESTADO.TIPO_MODELO = APO_DEF_VAR_ESTADO.TIPO_MODELO) AND (APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO = APO_DEF_VAR_ESTADO.CODIGO_VARIABLE_ESTADO) WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & CodigoElegido & ") AND ((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & model & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=0));", False)
        Form1.mcBDA.CerrarBDA()

        For Each fila As DataRow In Dt_InfoGeneral.Rows
            ' Modelo_prev is refreshed from the stored row so GuardaGeneral compares against the
            ' database value.
            Modelo_prev = fila("TIPO_MODELO_CUENCA")
        Next

        DG_Param.DataSource = Dt_InfoParam
        DG_VE.DataSource = Dt_InfoVD
        ' FormatoDG addresses columns by the names selected in the two queries above, so both
        ' queries must keep those column names.
        Call FormatoDG(DG_Param, DG_VE)

    End Sub

    Sub ParametrosNieve(ByVal codnieve As Integer)

        ' A code of 0 ("Ninguno") loads nothing, and the snow grids keep their previous contents.
        If codnieve > 0 Then

            Form1.mcBDA.AbrirBDA()

            Dt_InfoGeneral = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.* FROM(APO_CUENCAS) WHERE (((APO_CUENCAS.CODIGO_CUENCA)=" & CodigoElegido & "));", False)
            Dt_ParamNieve = Form1.mcBDA.dtConsultaBD("SELECT APO_PARAMETROS.CODIGO_CUENCA, APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO, APO_PARAMETROS.TIPO_MODELO, APO_PARAMETROS.CODIGO_PARAMETRO, APO_DEF_PARAMETROS.NOMBRE_PARAMETRO, APO_PARAMETROS.VALOR_PARAMETRO, APO_DEF_PARAMETROS.UNIDADES, APO_DEF_PARAMETROS.NOMBRE_LARGO FROM APO_PARAMETROS INNER JOIN APO_DEF_PARAMETROS ON (APO_PARAMETROS.TIPO_MODELO = APO_DEF_PARAMETROS.TIPO_MODELO) AND (APO_PARAMETROS.CODIGO_PARAMETRO = APO_DEF_PARAMETROS.CODIGO_PARAMETRO) WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & CodigoElegido & ") AND ((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & codnieve & ") AND ((APO_PARAMETROS.TIPO_MODELO)=1));", False)
            Dt_InfoVDNieve = Form1.mcBDA.dtConsultaBD("SELECT APO_VAR_ESTADO.CODIGO_CUENCA, APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO, APO_VAR_ESTADO.TIPO_MODELO, APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO, APO_DEF_VAR_ESTADO.NOMBRE_VARIABLE_ESTADO, APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO, APO_DEF_VAR_ESTADO.UNIDADES, APO_DEF_VAR_ESTADO.NOMBRE_LARGO FROM APO_VAR_ESTADO INNER JOIN APO_DEF_VAR_ESTADO ON (APO_VAR_ESTADO.TIPO_MODELO = APO_DEF_VAR_ESTADO.TIPO_MODELO) AND (APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO = APO_DEF_VAR_ESTADO.CODIGO_VARIABLE_ESTADO) WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & CodigoElegido & ") AND ((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & codnieve & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=1));", False)
            Form1.mcBDA.CerrarBDA()

            For Each fila As DataRow In Dt_InfoGeneral.Rows
                Modelo_prevNieve = fila("TIPO_MODELO_NIEVE")
            Next


            DG_ParamNieve.DataSource = Dt_ParamNieve
            DG_VENieve.DataSource = Dt_InfoVDNieve

            Call FormatoDG(DG_ParamNieve, DG_VENieve)
        End If

    End Sub

    ''' <summary>
    ''' Hides the key columns and leaves only the value column editable. The ByRef parameters are
    ''' never reassigned; only the grids' columns change.
    ''' </summary>
    Sub FormatoDG(ByRef DG_Parame As DataGridView, ByRef DG_VarE As DataGridView)

        DG_Parame.Columns("CODIGO_CUENCA").Visible = False
        DG_Parame.Columns("CODIGO_TIPO_MODELO").Visible = False
        DG_Parame.Columns("CODIGO_PARAMETRO").Visible = False
        DG_Parame.Columns("NOMBRE_PARAMETRO").HeaderText = My.Resources.HeaderNom
        DG_Parame.Columns("NOMBRE_PARAMETRO").ReadOnly = True
        DG_Parame.Columns("NOMBRE_PARAMETRO").Width = 60
        DG_Parame.Columns("VALOR_PARAMETRO").HeaderText = My.Resources.HeaderValor
        DG_Parame.Columns("VALOR_PARAMETRO").Width = 60
        DG_Parame.Columns("TIPO_MODELO").Visible = False
        DG_Parame.Columns("UNIDADES").HeaderText = My.Resources.HeaderUnid
        DG_Parame.Columns("UNIDADES").ReadOnly = True
        DG_Parame.Columns("UNIDADES").Width = 60
        DG_Parame.Columns("NOMBRE_LARGO").HeaderText = My.Resources.HeaderDescrip
        DG_Parame.Columns("NOMBRE_LARGO").ReadOnly = True



        DG_VarE.Columns("CODIGO_CUENCA").Visible = False
        DG_VarE.Columns("CODIGO_TIPO_MODELO").Visible = False
        DG_VarE.Columns("CODIGO_VARIABLE_ESTADO").Visible = False
        DG_VarE.Columns("NOMBRE_VARIABLE_ESTADO").HeaderText = My.Resources.HeaderNom
        DG_VarE.Columns("NOMBRE_VARIABLE_ESTADO").Width = 60
        DG_VarE.Columns("NOMBRE_VARIABLE_ESTADO").ReadOnly = True
        DG_VarE.Columns("VALOR_VARIABLE_ESTADO").HeaderText = My.Resources.HeaderValor
        DG_VarE.Columns("VALOR_VARIABLE_ESTADO").Width = 60
        DG_VarE.Columns("TIPO_MODELO").Visible = False
        DG_VarE.Columns("UNIDADES").HeaderText = My.Resources.HeaderUnid
        DG_VarE.Columns("UNIDADES").ReadOnly = True
        DG_VarE.Columns("UNIDADES").Width = 60
        DG_VarE.Columns("NOMBRE_LARGO").HeaderText = My.Resources.HeaderDescrip
        DG_VarE.Columns("NOMBRE_LARGO").ReadOnly = True

        Dim i As Integer
        ' Sorting is disabled so rows keep their bound order. BT_VD1_Click and BT_VD2_Click write
        ' defaults by row position and depend on that order.
        For i = 0 To DG_Parame.Columns.Count - 1
            DG_Parame.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For i = 0 To DG_VarE.Columns.Count - 1
            DG_VarE.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Mono's grid builds its columns again when it is first shown, after Parametros and
    ''' ParametrosNieve have formatted them: the tab shown formats its grids again.
    ''' </summary>
    Private Sub TC_Cuencas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC_Cuencas.SelectedIndexChanged
        If TC_Cuencas.SelectedTab Is TB_Param Then Call FormatoDG(DG_Param, DG_VE)
        If TC_Cuencas.SelectedTab Is TB_ParamNieve Then Call FormatoDG(DG_ParamNieve, DG_VENieve)
    End Sub

    ''' <summary>
    ''' Issues one UPDATE per row, keyed by CodigoElegido, the row's code and the row's own
    ''' TIPO_MODELO. This lets the same method save either the hydrological or the snow tables.
    ''' Every row is written, changed or not.
    ''' </summary>
    Sub GuardaParam(ByVal Dt_param As DataTable, ByVal Dt_ve As DataTable)

        Dim StrSQL As String = ""
        Form1.mcBDA.AbrirBDA()

        For Each fila As DataRow In Dt_param.Rows
            StrSQL = "UPDATE APO_PARAMETROS SET APO_PARAMETROS.VALOR_PARAMETRO =" & FuncionesEspeciales.NumeroSQL(fila("VALOR_PARAMETRO")) & " WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & CodigoElegido & ") AND ((APO_PARAMETROS.CODIGO_PARAMETRO)=" & fila("CODIGO_PARAMETRO") & ") AND ((APO_PARAMETROS.TIPO_MODELO)=" & fila("TIPO_MODELO") & "));"
            Form1.mcBDA.InserSQL2(StrSQL)
        Next

        For Each fila As DataRow In Dt_ve.Rows
            StrSQL = "UPDATE APO_VAR_ESTADO SET APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO =" & FuncionesEspeciales.NumeroSQL(fila("VALOR_VARIABLE_ESTADO")) & " WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & CodigoElegido & ") AND ((APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO)=" & fila("CODIGO_VARIABLE_ESTADO") & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=" & fila("TIPO_MODELO") & "));"
            Form1.mcBDA.InserSQL2(StrSQL)
        Next

        Form1.mcBDA.CerrarBDA()

    End Sub

    ''' <summary>
    ''' Same DataError handling as DG_Param_DataError, for the snow parameters grid.
    ''' </summary>
    Private Sub DG_ParamNieve_DataError(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_ParamNieve.DataError
        hayError = True
        If Me.TopMost Then
            Me.TopMost = False
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Me.TopMost = True
        Else
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
        CType(sender, DataGridView).CancelEdit()

    End Sub

    ''' <summary>
    ''' Same DataError handling as DG_Param_DataError, for the snow state-variable grid.
    ''' </summary>
    Private Sub DG_VENieve_DataError(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_VENieve.DataError
        hayError = True
        If Me.TopMost Then
            Me.TopMost = False
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Me.TopMost = True
        Else
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
        CType(sender, DataGridView).CancelEdit()

    End Sub

    ''' <summary>
    ''' Sets hayError so the next close, click or tab leave skips saving. TopMost is dropped while the
    ''' box is shown so it is not hidden behind the form, then restored. The refused text is then
    ''' dropped and the cell shows its kept value again: left in the editor, it would fail every
    ''' later commit (a click, the next close) in turn.
    ''' </summary>
    Private Sub DG_Param_DataError(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_Param.DataError
        hayError = True
        If Me.TopMost Then
            Me.TopMost = False
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Me.TopMost = True
        Else
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
        CType(sender, DataGridView).CancelEdit()

    End Sub

    ''' <summary>
    ''' Same DataError handling as DG_Param_DataError, for the state-variable grid.
    ''' </summary>
    Private Sub DG_VE_DataError(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_VE.DataError
        hayError = True
        If Me.TopMost Then
            Me.TopMost = False
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Me.TopMost = True
        Else
            MsgBox(My.Resources.ValorErroneo, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
        CType(sender, DataGridView).CancelEdit()

    End Sub

    ''' <summary>
    ''' Saves the General tab first, so any model change has already replaced the rows in the
    ''' database before the grids are loaded. Clearing guardado lets the next grid-tab leave save
    ''' again. Model index 1 loads code 2.
    ''' </summary>
    Private Sub TB_General_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_General.Leave

        Call GuardaGeneral()
        guardado = False

        Call ParametrosNieve(CB_Nieve.SelectedIndex)

        If (CB_Model.SelectedIndex > -1) Then
            Call Parametros(CB_Model.SelectedIndex + 1)
        End If
    End Sub

    ''' <summary>
    ''' Writes the snow grids when leaving their tab, unless a DataError is pending or a basin
    ''' change has just set guardado.
    ''' </summary>
    Private Sub TB_ParamNieve_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_ParamNieve.Leave
        If hayError Then
            hayError = False 'la bandera puede haber quedado encendida
            Exit Sub
        End If

        If Not guardado Then
            Call Dt_ParamNieve.AcceptChanges()
            Call Dt_InfoVDNieve.AcceptChanges()
            Call GuardaParam(Dt_ParamNieve, Dt_InfoVDNieve)
        End If
        guardado = False
    End Sub

    ''' <summary>
    ''' Writes the hydrological grids when leaving their tab, under the same conditions as
    ''' TB_ParamNieve_Leave.
    ''' </summary>
    Private Sub TB_Param_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Param.Leave
        If hayError Then
            hayError = False 'la bandera puede haber quedado encendida
            Exit Sub
        End If

        If Not guardado Then
            Call Dt_InfoParam.AcceptChanges()
            Call Dt_InfoVD.AcceptChanges()
            Call GuardaParam(Dt_InfoParam, Dt_InfoVD)
        End If
        guardado = False
    End Sub

    ''' <summary>
    ''' Puts the current model's default values into the grid cells; they reach the database on the
    ''' next tab leave or close through GuardaParam. Definition row n goes into grid row n, so the
    ''' grid rows must be in the same order as the definitions.
    ''' </summary>
    Private Sub BT_VD1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_VD1.Click
        'Cargando los valores por defecto
        Dim cant As Integer = 0

        Form1.mcBDA.AbrirBDA()
        Dim Dt_ParamDef As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_PARAMETROS.* FROM APO_DEF_PARAMETROS WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & CB_Model.SelectedIndex + 1 & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=0));", False)
        Dim Dt_VarDef As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_VAR_ESTADO.* FROM APO_DEF_VAR_ESTADO WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & CB_Model.SelectedIndex + 1 & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=0));", False)
        Form1.mcBDA.CerrarBDA()

        cant = 0
        For Each fila As DataRow In Dt_ParamDef.Rows
            DG_Param.Item("VALOR_PARAMETRO", cant).Value = fila("VALORES_DEFECTO")
            cant = cant + 1
        Next

        cant = 0
        For Each fila As DataRow In Dt_VarDef.Rows
            DG_VE.Item("VALOR_VARIABLE_ESTADO", cant).Value = fila("VALORES_DEFECTO")
            cant = cant + 1
        Next
    End Sub

    ''' <summary>
    ''' Same as BT_VD1_Click for the snow grids. The snow combo index serves as the model code.
    ''' </summary>
    Private Sub BT_VD2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_VD2.Click
        Dim cant As Integer = 0

        Form1.mcBDA.AbrirBDA()
        Dim Dt_ParamDef As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_PARAMETROS.* FROM APO_DEF_PARAMETROS WHERE (((APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO)=" & CB_Nieve.SelectedIndex & ") AND ((APO_DEF_PARAMETROS.TIPO_MODELO)=1));", False)
        Dim Dt_VarDef As DataTable = Form1.mcBDA.dtConsultaBD("SELECT APO_DEF_VAR_ESTADO.* FROM APO_DEF_VAR_ESTADO WHERE (((APO_DEF_VAR_ESTADO.CODIGO_TIPO_MODELO)=" & CB_Nieve.SelectedIndex & ") AND ((APO_DEF_VAR_ESTADO.TIPO_MODELO)=1));", False)
        Form1.mcBDA.CerrarBDA()

        cant = 0
        For Each fila As DataRow In Dt_ParamDef.Rows
            DG_ParamNieve.Item("VALOR_PARAMETRO", cant).Value = fila("VALORES_DEFECTO")
            cant = cant + 1
        Next

        cant = 0
        For Each fila As DataRow In Dt_VarDef.Rows
            DG_VENieve.Item("VALOR_VARIABLE_ESTADO", cant).Value = fila("VALORES_DEFECTO")
            cant = cant + 1
        Next
    End Sub

    Private Sub BT_Tools1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Tools1.Click

        ' Close raises FormClosing, which saves through GuardaTodo, or cancels if hayError is set,
        ' before the tools dialog opens.
        Me.Close()
        ' The form is hidden while Tools runs as a modal dialog, then shown again.
        Me.Visible = False
        Tools.ShowDialog()
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same as BT_Tools1_Click, for the button shown when no ETP file is loaded.
    ''' </summary>
    Private Sub BT_Tools2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Tools2.Click
        Me.Close()
        Me.Visible = False
        Tools.ShowDialog()
        Me.Visible = True
    End Sub
End Class
