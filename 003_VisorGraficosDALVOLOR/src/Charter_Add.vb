' Builds a cascade of up to eight linked drop-down lists from the content and code tables of a
' ControlDatosLib, then sends the chosen series to a Charter_Grafico. AsignarGrafico and
' AsignarDatos must be set before Charter_Add_Load is called. That method fills the top list,
' CB_S8. Each SelectedIndexChanged handler then filters rows by the codes chosen above it and
' fills the next list down, from CB_S7 to CB_S1. anyadirSerie reads the visible lists, finds the
' matching row and charts it by its CodOrden; when CodFecha is -14 it instead charts a run of
' adjacent rows as several series or as one point per row for a chosen month. When FromAquatool is
' set, ElegirElementosAQUATOOL preselects the lists and charts at once, and the shared cargaDatos
' flag holds the cascade still while a list is being rebound.
Imports GestorDeDatos

Public Class Charter_Add
    ''' <summary>
    ''' Chart that receives the series. It is set through AsignarGrafico, which also registers this
    ''' form with the chart.
    ''' </summary>
    Dim GrafPrincipal As Charter_Grafico
    Dim LectorDatos As ControlDatosLib
    Public FromDALVOLOR As Boolean = False
    ''' <summary>
    ''' Element type from FromAquatool, used as the second index of the lookup arrays below.
    ''' CreaVectorAquaTool may fold it to 110.
    ''' </summary>
    Dim TipoElement As Integer
    Dim NomElement As String
    Dim Modelo As String
    ''' <summary>
    ''' True while a list's DataSource is being assigned. Every cascade handler exits at once while
    ''' it is set, so the binding itself does not start the next level.
    ''' </summary>
    Dim cargaDatos As Boolean = False
    ''' <summary>
    ''' Working table: one name column per level, then one code column per level, then CodOrden.
    ''' Every filter and lookup in this form reads it by those positions.
    ''' </summary>
    Dim DT_Contenido As New DataTable
    Dim DT_Codigos As DataTable
    ''' <summary>
    ''' Lookup arrays indexed by model row (0 to 3) and element type (0 to 150). Only the cells
    ''' written in CreaVectorAquaTool hold values; every other cell stays Nothing or 0.
    ''' </summary>
    Dim ElemResultDALVOLOR(3, 150) As String
    Dim ElemTipoDALVOLOR(3, 150) As String
    Dim CodResult(3, 150) As Integer
    ''' <summary>
    ''' Element code from FromAquatool. The value -1 switches every preselection from matching by
    ''' code to matching by display text.
    ''' </summary>
    Dim CodDALVOLOR As Integer
    ''' <summary>
    ''' One colour per series in a run, rebuilt by vectorColor before each multi-series chart.
    ''' </summary>
    Dim vtColores() As Color


    WriteOnly Property AsignarGrafico() As Charter_Grafico
        Set(ByVal value As Charter_Grafico)
            GrafPrincipal = value
            ' Lets the chart reach this form back through AsignarAdd.
            GrafPrincipal.AsignarAdd = Me
        End Set
    End Property

    WriteOnly Property AsignarDatos() As ControlDatosLib
        Set(ByVal value As ControlDatosLib)
            LectorDatos = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this fills the lookup vectors at once, so Tipo must lie in 0..150. It must be set
    ''' before Charter_Add_Load, which reads FromDALVOLOR to sort and preselect.
    ''' </summary>
    WriteOnly Property FromAquatool(ByVal Tipo As Integer, ByVal NombreElemento As String, ByVal CodigoElemento As String, ByVal NombreModelo As String) As Boolean
        Set(ByVal value As Boolean)
            FromDALVOLOR = value
            TipoElement = Tipo
            NomElement = NombreElemento
            CodDALVOLOR = CodigoElemento
            Modelo = NombreModelo
            CreaVectorAquaTool()
        End Set
    End Property

    ''' <summary>
    ''' Resets and refills the whole form from LectorDatos, so it can be called again after the data
    ''' changes. All lower lists are filled later, by the handlers, once CB_S8 gets a selection.
    ''' </summary>
    Public Sub Charter_Add_Load()
        DT_Contenido = New DataTable
        ToolTip1.SetToolTip(BT_Anyadir, "Añadir: " & vbCrLf & "Añade la serie nueva al gráfico.")
        ToolTip1.SetToolTip(BT_Sustituir, "Sustituir: " & vbCrLf & "Sustituye las series del gráfico por la serie nueva.")
        ' First pass hides every combo and label; the second pass clears selections and bindings
        ' so no stale rows remain from an earlier load.
        For Each ctr As Control In GroupBox1.Controls
            If TypeOf ctr Is ComboBox Then
                DirectCast(ctr, ComboBox).Visible = False
                DirectCast(ctr, ComboBox).Enabled = True
            End If
            If TypeOf ctr Is Label Then
                DirectCast(ctr, Label).Visible = False
            End If
        Next
        For Each ctr As Control In GroupBox1.Controls
            If TypeOf ctr Is ComboBox Then
                DirectCast(ctr, ComboBox).SelectedIndex = -1
                DirectCast(ctr, ComboBox).DataSource = Nothing
            End If
        Next
        ' The number of labels is the number of cascade levels, and every later loop is bounded by
        ' it.
        Dim Etiquetas() As String = LectorDatos.DameEtiquetasDespleg
        Dim NumNiveles As Integer = Etiquetas.Length
        Dim i1 As Integer = 1
        Dim i2 As Integer = 1
        ' Shows the first NumNiveles combos and the first NumNiveles labels in the order
        ' GroupBox1.Controls lists them. anyadirSerie reads codes in this same order and matches
        ' level k to code column k + NumNiveles, so that order has to run CB_S8, CB_S7 and on down
        ' to CB_S1.
        For Each ctr As Control In GroupBox1.Controls
            If i1 <= NumNiveles Then
                If TypeOf ctr Is ComboBox Then
                    DirectCast(ctr, ComboBox).Visible = True
                    i1 += 1
                End If
            End If
            If i2 <= NumNiveles Then
                If TypeOf ctr Is Label Then
                    DirectCast(ctr, Label).Visible = True
                    i2 += 1
                End If
            End If
        Next
        ' Only the labels just made visible get texts, in order; i3 stops once every label text is
        ' used.
        Dim i3 As Integer = 0
        For Each ctr As Control In GroupBox1.Controls
            If i3 <= Etiquetas.Length - 1 Then
                If TypeOf ctr Is Label Then
                    If DirectCast(ctr, Label).Visible Then
                        DirectCast(ctr, Label).Text = Etiquetas(i3)
                        i3 += 1
                    End If
                End If
            End If
        Next
        ' Works on a copy, so the columns added and renamed below do not touch the reader's table.
        DT_Contenido = LectorDatos.DameContenidoDespleg.Copy
        DT_Codigos = LectorDatos.DameContenidoCodigos
        ' Code columns are appended after the name columns. Lookups elsewhere read the code of
        ' name column k at k + NumNiveles, so this relies on the content table holding exactly one
        ' column per label.
        Dim NumColNombres As Integer = DT_Contenido.Columns.Count
        If DT_Codigos IsNot Nothing Then
            ' A DataColumn can belong to only one table, so each column is removed from a copy of
            ' the code table before it is added here. Its values are then copied row by row.
            ' Example: with 3 name columns, code column 0 lands at index 3 and code column 2 at
            ' index 5.
            Dim CopiaCodigos As DataTable = DT_Codigos.Copy
            Dim UltimaColCodigo As Integer = DT_Codigos.Columns.Count - 1
            For i1 = 0 To UltimaColCodigo
                Dim ColumnaCodigo As DataColumn = CopiaCodigos.Columns.Item(0)
                CopiaCodigos.Columns.RemoveAt(0)
                DT_Contenido.Columns.Add(ColumnaCodigo)
                ' Rows are paired by index, so the code table must have the same row order as the
                ' content table and no more rows than it.
                For i2 = 0 To DT_Codigos.Rows.Count - 1
                    DT_Contenido.Rows(i2).Item(NumColNombres + i1) = DT_Codigos.Rows(i2).Item(i1)
                Next
            Next
        End If
        'Columna codigo de orden
        Dim ColumnaOrden As New DataColumn("CodOrden", GetType(Integer))
        ' CodOrden keeps each row's position from before the sort below, which reorders rows when
        ' FromDALVOLOR is set. Series are charted by it instead of by the row index.
        DT_Contenido.Columns.Add(ColumnaOrden)
        ' Numbers the rows 0, 1, 2 and so on in their loaded order.
        For i2 = 0 To DT_Codigos.Rows.Count - 1
            DT_Contenido.Rows(i2).Item("CodOrden") = i2
        Next
        If FromDALVOLOR Then
            ' Renaming through Vista.Table renames DT_Contenido's own columns. ToTable then
            ' returns a new, sorted table that replaces DT_Contenido. Later filters read column
            ' names back from DT_Contenido, so the new names carry through.
            Dim Vista As New DataView(DT_Contenido)
            Vista.Table.Columns(0).ColumnName = "TipoDALVOLOR123"
            Vista.Table.Columns(1).ColumnName = "NomDALVOLOR123"
            Vista.Sort = "TipoDALVOLOR123  ASC, NomDALVOLOR123 ASC"
            DT_Contenido = Vista.ToTable
        End If
        ' With no labels, no list is filled and the cascade never starts.
        If 0 < NumNiveles Then
            CB_S8.DataSource = Nothing
            Dim TablaNivel As DataTable
            ' Suppresses CB_S8's handler while the DataSource and members are assigned. Otherwise
            ' it would run on a half-bound list.
            cargaDatos = True
            ' Top level: distinct pairs of name column 0 and code column NumNiveles.
            TablaNivel = DT_Contenido.Select().CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(0).ColumnName, DT_Contenido.Columns(0 + NumNiveles).ColumnName})
            CB_S8.DataSource = TablaNivel
            CB_S8.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S8.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
            CB_S8.SelectedIndex = -1
            ' Selecting index 0 starts the cascade that fills every lower list. With FromDALVOLOR the
            ' selection is left to ElegirElementosAQUATOOL.
            If Not FromDALVOLOR Then
                CB_S8.SelectedIndex = 0
            End If
            ' Widens the drop-down part so the longest item shows in full.
            FindWidthForDropDown(CB_S8)
        End If
        ' Month list for the monthly view. The cascade above has shown it only if CB_S6 picked the
        ' combination checked in its handler.
        If LectorDatos.CodFecha = -14 Then
            CB_SR_Meses.Enabled = False
            Dim vtMeses() As String = LectorDatos.DameVectorMeses
            CB_SR_Meses.Items.Clear()
            For i1 = 0 To vtMeses.Length - 1
                CB_SR_Meses.Items.Add(vtMeses(i1))
            Next
        Else
            CB_SR_Mensual.Visible = False
            CB_SR_Meses.Visible = False
        End If
        ' Runs last, because it selects CB_S8 by value or text and needs the list already bound.
        If FromDALVOLOR Then ElegirElementosAQUATOOL()
    End Sub

    Sub CreaVectorAquaTool()
        ' CodDALVOLOR = -1 means the element is matched by name, and the lookups hold display names per
        ' model row. Otherwise they hold result codes, and only row 0 is filled.
        If CodDALVOLOR <> -1 Then
            CodResult(0, 12) = 322 'Embalse
            CodResult(0, 20) = 310 'Aportacion
            CodResult(0, 30) = 303 'Demanda
            CodResult(0, 40) = 302 'Toma Demanda
            CodResult(0, 50) = 330 'Río t1
            CodResult(0, 51) = 340 'Río t2
            CodResult(0, 52) = 350 'Río t3
            CodResult(0, 53) = 360 'Río t4
            CodResult(0, 54) = 370 'Río t5
            CodResult(0, 60) = 400 'BombeoAd
            CodResult(0, 70) = 410 'RecargaArt
            CodResult(0, 80) = 391 'Hidroeléc
            CodResult(0, 90) = 380 'Retorno
            CodResult(0, 100) = 430 'Alarma-Restricción
            CodResult(0, 110) = 420 'Acuífero
            CodResult(0, 111) = 420 'Acuífero
            CodResult(0, 112) = 420 'Acuífero
            CodResult(0, 113) = 420 'Acuífero
            CodResult(0, 114) = 420 'Acuífero
            CodResult(0, 115) = 420 'Acuífero
            CodResult(0, 116) = 420 'Acuífero
            CodResult(0, 117) = 420 'Acuífero
            CodResult(0, 120) = 422 'Parámetro Control
            ' Types 111 to 117 all map to code 420 above and are folded into 110. CB_S8 is then
            ' selected with the value 110 and the lookups read column 110.
            If TipoElement > 110 And TipoElement < 118 Then
                TipoElement = 110
            End If
        Else

            ElemTipoDALVOLOR(0, 12) = "Embalse"
            ElemResultDALVOLOR(0, 12) = "Volumen"

            ElemTipoDALVOLOR(0, 20) = "Aportación"
            ElemResultDALVOLOR(0, 20) = "Aportación"

            ElemTipoDALVOLOR(0, 30) = "Demanda"
            ElemResultDALVOLOR(0, 30) = "Déficit"

            ElemTipoDALVOLOR(0, 40) = "Toma Demanda"
            ElemResultDALVOLOR(0, 40) = "?????"

            ElemTipoDALVOLOR(0, 50) = "Río t1"
            ElemResultDALVOLOR(0, 50) = "Caudal"
            ElemTipoDALVOLOR(0, 51) = "Río t2"
            ElemResultDALVOLOR(0, 51) = "Caudal"
            ElemTipoDALVOLOR(0, 52) = "Río T3"
            ElemResultDALVOLOR(0, 52) = "Caudal"
            ElemTipoDALVOLOR(0, 53) = "Río t4"
            ElemResultDALVOLOR(0, 53) = "Caudal"
            ElemTipoDALVOLOR(0, 54) = "Río t5"
            ElemResultDALVOLOR(0, 54) = "Caudal"

            ElemTipoDALVOLOR(0, 60) = "Bombeo adicional"
            ElemResultDALVOLOR(0, 60) = "Bombeo"

            ElemTipoDALVOLOR(0, 70) = "Recarga Artificial"
            ElemResultDALVOLOR(0, 70) = "Recarga Artificial"

            ElemTipoDALVOLOR(0, 80) = "Hidroeléctrica"
            ElemResultDALVOLOR(0, 80) = "Q Turbinado"

            ElemTipoDALVOLOR(0, 90) = "Retorno"
            ElemResultDALVOLOR(0, 90) = "Caudal"

            ElemTipoDALVOLOR(0, 100) = "Alarma-restr"
            ElemResultDALVOLOR(0, 100) = "Restricción"

            ElemTipoDALVOLOR(0, 110) = "Acuífero"
            ElemResultDALVOLOR(0, 110) = "Recarga neta"
            ElemTipoDALVOLOR(0, 111) = "Acuífero"
            ElemResultDALVOLOR(0, 111) = "Recarga neta"
            ElemTipoDALVOLOR(0, 112) = "Acuífero"
            ElemResultDALVOLOR(0, 112) = "Recarga neta"
            ElemTipoDALVOLOR(0, 113) = "Acuífero"
            ElemResultDALVOLOR(0, 113) = "Recarga neta"
            ElemTipoDALVOLOR(0, 114) = "Acuífero"
            ElemResultDALVOLOR(0, 114) = "Recarga neta"
            ElemTipoDALVOLOR(0, 115) = "Acuífero"
            ElemResultDALVOLOR(0, 115) = "Recarga neta"
            ElemTipoDALVOLOR(0, 116) = "Acuífero"
            ElemResultDALVOLOR(0, 116) = "Recarga neta"
            ElemTipoDALVOLOR(0, 117) = "Acuífero"
            ElemResultDALVOLOR(0, 117) = "Recarga neta"

            ElemTipoDALVOLOR(0, 120) = "Parámetro Control"
            ElemResultDALVOLOR(0, 120) = "Valor"


            ' Model rows 1 and 3 only carry type names, used to select CB_S8 by text. Those models
            ' take the first result in CB_S6, so ElemResultDALVOLOR has no entries for them.
            ElemTipoDALVOLOR(1, 12) = "Embalse"
            ElemTipoDALVOLOR(1, 50) = "Rio_T1"
            ElemTipoDALVOLOR(1, 51) = "Rio_T2"
            ElemTipoDALVOLOR(1, 52) = "Rio_T3"
            ElemTipoDALVOLOR(1, 53) = "Rio_T4"
            ElemTipoDALVOLOR(1, 54) = "Rio_T5"

            ElemTipoDALVOLOR(3, 12) = "Embalse"
            ElemTipoDALVOLOR(3, 30) = "Demanda"
            ElemTipoDALVOLOR(3, 110) = "Parametro control Acuifero"

        End If
    End Sub

    ''' <summary>
    ''' Selects the lists for the element given through FromAquatool, then charts it. A failed match
    ''' ends with a message or with no chart.
    ''' </summary>
    Sub ElegirElementosAQUATOOL()
        Dim FilaModelo As Integer
        Dim Encontrado As Boolean = False
        ' An unlisted model leaves FilaModelo at 0, the same row as SIMGES.
        Select Case Modelo
            Case "SIMGES" : FilaModelo = 0
            Case "GESCAL" : FilaModelo = 1
            Case "OPTIGES" : FilaModelo = 0
            Case "SIMRISK" : FilaModelo = 3
        End Select
        ' Type 10 has no series, so only a message is shown and nothing is charted.
        If TipoElement = 10 Then
            GrafPrincipal.CambiarMensaje = "No hay resultados para el tipo de elemento Nudo."
        Else
            If CodDALVOLOR <> -1 Then
                ' Changing CB_S8's selection runs its handler, which fills CB_S7 and selects its
                ' first item. That in turn fills CB_S6 and, through the FromDALVOLOR branch of
                ' CB_S7's handler, picks the result.
                CB_S8.SelectedValue = TipoElement
            Else
                CB_S8.Text = ElemTipoDALVOLOR(FilaModelo, TipoElement)
            End If

            If FilaModelo = 0 Then
                ' For types 40 and 120 the element is looked for at the third level. Each CB_S7
                ' item is selected in turn; its handler rebinds CB_S6 before the inner loop reads
                ' it. Each CB_S6 item is then compared to the code or the name, and the first hit
                ' jumps to Graficar.
                If TipoElement = 40 Or TipoElement = 120 Then
                    For iDeman As Integer = 0 To CB_S7.Items.Count - 1
                        CB_S7.SelectedIndex = iDeman
                        For iToma As Integer = 0 To CB_S6.Items.Count - 1
                            CB_S6.SelectedIndex = iToma
                            If CodDALVOLOR <> -1 Then
                                If CB_S6.SelectedValue = CodDALVOLOR Then
                                    Encontrado = True
                                    GoTo Graficar
                                End If
                            Else
                                If CB_S6.Text = NomElement Then
                                    Encontrado = True
                                    GoTo Graficar
                                End If
                            End If
                        Next
                    Next
                    ' No match clears CB_S7 and returns without charting.
                    If Encontrado = False Then
                        CB_S7.SelectedIndex = -1
                        Exit Sub
                    End If
                Else
                    ' Other types sit at the second level. CB_S7 takes the element and CB_S6 takes
                    ' the result for its type from CodResult or ElemResultDALVOLOR.
                    If CodDALVOLOR <> -1 Then
                        CB_S7.SelectedValue = CodDALVOLOR
                        CB_S6.SelectedValue = CodResult(FilaModelo, TipoElement)
                    Else
                        CB_S7.Text = NomElement
                        CB_S6.Text = ElemResultDALVOLOR(FilaModelo, TipoElement)
                    End If
                End If
            ElseIf FilaModelo = 1 Or FilaModelo = 3 Then
                Try
                    If CodDALVOLOR <> -1 Then
                        CB_S7.SelectedValue = CodDALVOLOR
                        ' A code missing from CB_S7 leaves no selected value, so the search stops
                        ' with a message.
                        If CB_S7.SelectedValue Is Nothing Then
                            GrafPrincipal.CambiarMensaje = "No hay resultados para este tipo de elemento."
                            Exit Sub
                        End If
                        CB_S6.SelectedIndex = 0
                    Else
                        CB_S7.Text = NomElement
                        CB_S6.SelectedIndex = 0
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
' Also reached when the branches above fall through. anyadirSerie then checks that every visible
' list has a selection and reports it when one does not.
Graficar:
        anyadirSerie()
        End If
    End Sub

    ''' <summary>
    ''' Fills CB_S7 with the second-level elements under the chosen type, then selects its first
    ''' item to carry the cascade on.
    ''' </summary>
    Private Sub CB_S8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S8.SelectedIndexChanged
        If cargaDatos = True Then Exit Sub
        If CB_S8.SelectedIndex = -1 Then Exit Sub
        ' Clears every lower list, so no selection from an earlier type survives into the new
        ' filter.
        CB_S1.SelectedIndex = -1 : CB_S1.DataSource = Nothing
        CB_S2.SelectedIndex = -1 : CB_S2.DataSource = Nothing
        CB_S3.SelectedIndex = -1 : CB_S3.DataSource = Nothing
        CB_S4.SelectedIndex = -1 : CB_S4.DataSource = Nothing
        CB_S5.SelectedIndex = -1 : CB_S5.DataSource = Nothing
        CB_S6.SelectedIndex = -1 : CB_S6.DataSource = Nothing
        CB_S7.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 1 < NumNiveles Then
            ' Compares the code column without quotes, so the top-level codes are used as numbers
            ' here. The deeper handlers quote every value.
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]=" & CB_S8.SelectedValue & ""
            Dim TablaNivel As DataTable
            cargaDatos = True
            ' Each level reads its names from column k and its codes from column k + NumNiveles,
            ' keeping distinct pairs. The filter uses values taken from existing rows, so it
            ' matches at least one row; CopyToDataTable throws on an empty result.
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(1).ColumnName, DT_Contenido.Columns(1 + NumNiveles).ColumnName})
            CB_S7.DataSource = TablaNivel
            CB_S7.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S7.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        ' Resetting to -1 before choosing 0 makes the choice a real change. Binding may already
        ' have left index 0 selected while cargaDatos held the handler.
        FindWidthForDropDown(CB_S7) : CB_S7.SelectedIndex = -1
        If CB_S7.Items.Count > 0 Then CB_S7.SelectedIndex = 0
        ' When CodFecha is -11, the labels of levels two and three depend on the type shown. The
        ' fallback reads Etiquetas(1) and Etiquetas(2), so it needs at least three levels.
        If LectorDatos.CodFecha = -11 Then
            If CB_S8.Text = "Toma Demanda" Then
                LB_S7.Text = "Nombre de la Demanda"
                LB_S6.Text = "Nombre de la Toma"
            ElseIf CB_S8.Text = "Parámetro Control" Then
                LB_S7.Text = "Nombre del Acuífero"
                LB_S6.Text = "Nombre del Parámetro"
            Else
                Dim Etiquetas() As String = LectorDatos.DameEtiquetasDespleg
                LB_S7.Text = Etiquetas(1)
                LB_S6.Text = Etiquetas(2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills CB_S6 from the rows matching the codes chosen in CB_S8 and CB_S7, then picks a result.
    ''' </summary>
    Private Sub CB_S7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S7.SelectedIndexChanged
        Dim FilaModelo As Integer
        If cargaDatos = True Then Exit Sub
        If CB_S7.SelectedIndex = -1 Then Exit Sub
        CB_S1.SelectedIndex = -1 : CB_S1.DataSource = Nothing
        CB_S2.SelectedIndex = -1 : CB_S2.DataSource = Nothing
        CB_S3.SelectedIndex = -1 : CB_S3.DataSource = Nothing
        CB_S4.SelectedIndex = -1 : CB_S4.DataSource = Nothing
        CB_S5.SelectedIndex = -1 : CB_S5.DataSource = Nothing
        CB_S6.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 2 < NumNiveles Then
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]='" & CB_S8.SelectedValue & "' AND [" & DT_Contenido.Columns(1 + NumNiveles).ColumnName & "]='" & CB_S7.SelectedValue & "'"
            Dim TablaNivel As DataTable
            cargaDatos = True
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(2).ColumnName, DT_Contenido.Columns(2 + NumNiveles).ColumnName})
            CB_S6.DataSource = TablaNivel
            CB_S6.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S6.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        FindWidthForDropDown(CB_S6) : CB_S6.SelectedIndex = -1
        If CB_S6.Items.Count > 0 Then
            ' Outside the FromAquatool path, or for other models, the first result is taken.
            If FromDALVOLOR Then
                Select Case Modelo
                    Case "SIMGES" : FilaModelo = 0
                    Case "GESCAL" : FilaModelo = 1
                    Case "OPTIGES" : FilaModelo = 0
                    Case "SIMRISK" : FilaModelo = 3
                End Select
                If FilaModelo = 0 Then
                    ' The result is picked through CodResult for the selected element type, or by
                    ' its name in ElemResultDALVOLOR when elements are matched by name. Other
                    ' models take the first result.
                    If CodDALVOLOR <> -1 Then
                        ' CB_S8's value is used as the type index, so it must lie in 0 to 150.
                        ' Example: type 12 gives CodResult(0, 12) = 322, which becomes the value
                        ' sought in CB_S6.
                        CB_S6.SelectedValue = CodResult(FilaModelo, CB_S8.SelectedValue)
                    Else
                        CB_S6.Text = ElemResultDALVOLOR(FilaModelo, CB_S8.SelectedValue)
                    End If
                Else
                    CB_S6.SelectedIndex = 0
                End If

            Else
                CB_S6.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills CB_S5 from the rows matching the three codes chosen above, and decides whether the
    ''' month controls are shown.
    ''' </summary>
    Private Sub CB_S6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S6.SelectedIndexChanged
        If cargaDatos = True Then Exit Sub
        If CB_S6.SelectedIndex = -1 Then Exit Sub
        CB_S1.SelectedIndex = -1 : CB_S1.DataSource = Nothing
        CB_S2.SelectedIndex = -1 : CB_S2.DataSource = Nothing
        CB_S3.SelectedIndex = -1 : CB_S3.DataSource = Nothing
        CB_S4.SelectedIndex = -1 : CB_S4.DataSource = Nothing
        CB_S5.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 3 < NumNiveles Then
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]='" & CB_S8.SelectedValue & "' AND [" & DT_Contenido.Columns(1 + NumNiveles).ColumnName & "]='" & CB_S7.SelectedValue & "' AND [" & DT_Contenido.Columns(2 + NumNiveles).ColumnName & "]='" & CB_S6.SelectedValue & "'"
            Dim TablaNivel As DataTable
            cargaDatos = True
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(3).ColumnName, DT_Contenido.Columns(3 + NumNiveles).ColumnName})
            CB_S5.DataSource = TablaNivel
            CB_S5.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S5.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        FindWidthForDropDown(CB_S5) : CB_S5.SelectedIndex = -1
        If CB_S5.Items.Count > 0 Then CB_S5.SelectedIndex = 0
        ' The month controls are reset on every change. Unchecking CB_SR_Mensual runs its handler,
        ' which enables CB_S6 again and disables the month list.
        If LectorDatos.CodFecha = -14 Then
            CB_SR_Mensual.Visible = False
            CB_SR_Mensual.Checked = False
            CB_SR_Meses.Visible = False
            ' The month controls are offered only for this combination of type and result codes.
            ' Every change of CB_S8 or CB_S7 ends here, so this decides for the whole cascade.
            If CB_S8.SelectedValue = 12 Or CB_S8.SelectedValue = 100 Then
                If CB_S6.SelectedValue = 715 Then
                    CB_SR_Mensual.Visible = True
                    CB_SR_Meses.Visible = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern one level down: filters on the codes of CB_S8 to CB_S5 and fills CB_S4 from
    ''' name column 4 and code column 4 + NumNiveles.
    ''' </summary>
    Private Sub CB_S5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S5.SelectedIndexChanged
        If cargaDatos = True Then Exit Sub
        If CB_S5.SelectedIndex = -1 Then Exit Sub
        CB_S1.SelectedIndex = -1 : CB_S1.DataSource = Nothing
        CB_S2.SelectedIndex = -1 : CB_S2.DataSource = Nothing
        CB_S3.SelectedIndex = -1 : CB_S3.DataSource = Nothing
        CB_S4.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 4 < NumNiveles Then
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]='" & CB_S8.SelectedValue & "' AND [" & DT_Contenido.Columns(1 + NumNiveles).ColumnName & "]='" & CB_S7.SelectedValue & "' AND [" & DT_Contenido.Columns(2 + NumNiveles).ColumnName & "]='" & CB_S6.SelectedValue & "' AND [" & DT_Contenido.Columns(3 + NumNiveles).ColumnName & "]='" & CB_S5.SelectedValue & "'"
            Dim TablaNivel As DataTable
            cargaDatos = True
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(4).ColumnName, DT_Contenido.Columns(4 + NumNiveles).ColumnName})
            CB_S4.DataSource = TablaNivel
            CB_S4.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S4.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        FindWidthForDropDown(CB_S4) : CB_S4.SelectedIndex = -1
        If CB_S4.Items.Count > 0 Then CB_S4.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Filters on the codes of CB_S8 to CB_S4 and fills CB_S3 from name column 5 and its code
    ''' column. It runs only with more than five levels.
    ''' </summary>
    Private Sub CB_S4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S4.SelectedIndexChanged
        If cargaDatos = True Then Exit Sub
        If CB_S4.SelectedIndex = -1 Then Exit Sub
        CB_S1.SelectedIndex = -1 : CB_S1.DataSource = Nothing
        CB_S2.SelectedIndex = -1 : CB_S2.DataSource = Nothing
        CB_S3.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 5 < NumNiveles Then
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]='" & CB_S8.SelectedValue & "' AND [" & DT_Contenido.Columns(1 + NumNiveles).ColumnName & "]='" & CB_S7.SelectedValue & "' AND [" & DT_Contenido.Columns(2 + NumNiveles).ColumnName & "]='" & CB_S6.SelectedValue & "' AND [" & DT_Contenido.Columns(3 + NumNiveles).ColumnName & "]='" & CB_S5.SelectedValue & "' AND [" & DT_Contenido.Columns(4 + NumNiveles).ColumnName & "]='" & CB_S4.SelectedValue & "'"
            Dim TablaNivel As DataTable
            cargaDatos = True
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(5).ColumnName, DT_Contenido.Columns(5 + NumNiveles).ColumnName})
            CB_S3.DataSource = TablaNivel
            CB_S3.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S3.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        FindWidthForDropDown(CB_S3) : CB_S3.SelectedIndex = -1
        If CB_S3.Items.Count > 0 Then CB_S3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Filters on the codes of CB_S8 to CB_S3 and fills CB_S2 from name column 6 and its code
    ''' column. It runs only with more than six levels.
    ''' </summary>
    Private Sub CB_S3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S3.SelectedIndexChanged
        If cargaDatos = True Then Exit Sub
        If CB_S3.SelectedIndex = -1 Then Exit Sub
        CB_S1.SelectedIndex = -1 : CB_S1.DataSource = Nothing
        CB_S2.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 6 < NumNiveles Then
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]='" & CB_S8.SelectedValue & "' AND [" & DT_Contenido.Columns(1 + NumNiveles).ColumnName & "]='" & CB_S7.SelectedValue & "' AND [" & DT_Contenido.Columns(2 + NumNiveles).ColumnName & "]='" & CB_S6.SelectedValue & "' AND [" & DT_Contenido.Columns(3 + NumNiveles).ColumnName & "]='" & CB_S5.SelectedValue & "' AND [" & DT_Contenido.Columns(4 + NumNiveles).ColumnName & "]='" & CB_S4.SelectedValue & "' AND [" & DT_Contenido.Columns(5 + NumNiveles).ColumnName & "]='" & CB_S3.SelectedValue & "'"
            Dim TablaNivel As DataTable
            cargaDatos = True
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(6).ColumnName, DT_Contenido.Columns(6 + NumNiveles).ColumnName})
            CB_S2.DataSource = TablaNivel
            CB_S2.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S2.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        FindWidthForDropDown(CB_S2) : CB_S2.SelectedIndex = -1
        If CB_S2.Items.Count > 0 Then CB_S2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills CB_S1, the last list, from the rows matching all seven codes above it. It runs only
    ''' with eight levels.
    ''' </summary>
    Private Sub CB_S2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_S2.SelectedIndexChanged
        If cargaDatos = True Then Exit Sub
        If CB_S2.SelectedIndex = -1 Then Exit Sub
        CB_S1.DataSource = Nothing
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 7 < NumNiveles Then
            Dim Filtro As String = "[" & DT_Contenido.Columns(0 + NumNiveles).ColumnName & "]='" & CB_S8.SelectedValue & "' AND [" & DT_Contenido.Columns(1 + NumNiveles).ColumnName & "]='" & CB_S7.SelectedValue & "' AND [" & DT_Contenido.Columns(2 + NumNiveles).ColumnName & "]='" & CB_S6.SelectedValue & "' AND [" & DT_Contenido.Columns(3 + NumNiveles).ColumnName & "]='" & CB_S5.SelectedValue & "' AND [" & DT_Contenido.Columns(4 + NumNiveles).ColumnName & "]='" & CB_S4.SelectedValue & "' AND [" & DT_Contenido.Columns(5 + NumNiveles).ColumnName & "]='" & CB_S3.SelectedValue & "' AND [" & DT_Contenido.Columns(6 + NumNiveles).ColumnName & "]='" & CB_S2.SelectedValue & "'"
            Dim TablaNivel As DataTable
            cargaDatos = True
            TablaNivel = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, {DT_Contenido.Columns(7).ColumnName, DT_Contenido.Columns(7 + NumNiveles).ColumnName})
            CB_S1.DataSource = TablaNivel
            CB_S1.DisplayMember = TablaNivel.Columns(0).ColumnName
            CB_S1.ValueMember = TablaNivel.Columns(1).ColumnName
            cargaDatos = False
        End If
        FindWidthForDropDown(CB_S1) : CB_S1.SelectedIndex = -1
        If CB_S1.Items.Count > 0 Then CB_S1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Checking switches to charting one month: CB_S6 is locked so the result cannot change, and
    ''' the chart is cleared before point series are added month by month.
    ''' </summary>
    Private Sub CB_SR_Mensual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SR_Mensual.CheckedChanged
        If CB_SR_Mensual.Checked = True Then
            CB_SR_Meses.Enabled = True
            CB_S6.Enabled = False
            GrafPrincipal.LimpiarGrafico()
        Else
            CB_SR_Meses.Enabled = False
            CB_S6.Enabled = True
        End If
    End Sub

    Private Sub BT_Anyadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Anyadir.Click
        anyadirSerie()
    End Sub

    ''' <summary>
    ''' Clears the chart first, so only the new series remains.
    ''' </summary>
    Private Sub BT_Sustituir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Sustituir.Click
        GrafPrincipal.LimpiarGrafico()
        anyadirSerie()
    End Sub

    ''' <summary>
    ''' Charts the series chosen in the lists. It finds the first row whose codes match every
    ''' selection, then charts that row by its CodOrden, or, when CodFecha is -14, charts the run of
    ''' rows that follow it.
    ''' </summary>
    Sub anyadirSerie()
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        Dim nombreDesp(NumNiveles - 1) As String
        Dim nCodigoDesp(NumNiveles - 1) As Integer
        Dim Nivel As Integer = 0
        ' Reads the visible lists in control order. The first visible list with no selection stops
        ' the method with a message. SelectedValue is stored as an Integer, so every value column
        ' must hold whole numbers.
        For Each ctr As Control In GroupBox1.Controls
            If Nivel < NumNiveles Then
                If TypeOf ctr Is ComboBox Then
                    If DirectCast(ctr, ComboBox).Visible = True Then
                        If DirectCast(ctr, ComboBox).SelectedIndex = -1 Then
                            GrafPrincipal.CambiarMensaje = "Hay algún desplegable sin datos."
                            Exit Sub
                        End If
                        nombreDesp(Nivel) = DirectCast(ctr, ComboBox).Text
                        nCodigoDesp(Nivel) = DirectCast(ctr, ComboBox).SelectedValue
                        Nivel += 1
                    End If
                End If
            End If
        Next
        Dim filas As Integer = DT_Contenido.Rows.Count
        Dim existeSerie As Boolean = False
        Dim claveCodigo As Integer = -1
        Dim claveIndex As Integer = -1
        ' Compares from the deepest level upward and leaves a row at its first differing code.
        ' Example: with 3 levels and codes {12, 5, 322}, column 5 is checked against 322 first.
        For j = 0 To filas - 1
            For i2 = NumNiveles - 1 To 0 Step -1
                If DT_Contenido.Rows(j).Item(i2 + NumNiveles) = nCodigoDesp(i2) Then
                    existeSerie = True
                Else
                    existeSerie = False
                    Exit For
                End If
            Next
            ' claveIndex is the position in the current, possibly sorted, table. Runs of adjacent
            ' rows are read from that position.
            If existeSerie = True Then
                claveCodigo = DT_Contenido.Rows(j).Item("CodOrden")
                claveIndex = j
                Exit For
            End If
        Next

        If Not existeSerie Then
            GrafPrincipal.CambiarMensaje = "No se encuentra ninguna serie con esa combinación de resultados para graficar."
        Else
            ' Counts every row that matches all codes, to warn when more than one does. The first
            ' match, found above, is still the one charted.
            If LectorDatos.CodFecha <> -14 Then
                Dim FiltroCodigos As String = ""
                For i1 = 0 To NumNiveles - 1
                    FiltroCodigos &= "[" & DT_Contenido.Columns(i1 + NumNiveles).ColumnName & "] = " & nCodigoDesp(i1) & " AND "
                Next
                ' Drops the trailing " AND ", which is 5 characters long.
                FiltroCodigos = FiltroCodigos.Remove(FiltroCodigos.Length - 5, 5)
                Dim DT_Consulta As DataTable
                ' existeSerie guarantees at least one matching row, so CopyToDataTable has rows to
                ' copy.
                DT_Consulta = DT_Contenido.Select(FiltroCodigos).CopyToDataTable.DefaultView.ToTable(False, DT_Contenido.Columns(0).ColumnName)
                If DT_Consulta.Rows.Count > 1 Then
                    GrafPrincipal.CambiarMensaje = "Hay " & DT_Consulta.Rows.Count & " series con el mismo nombre, se representará la primera que aparece."
                End If
            End If
            ' Joins the level names with " - ", then trims the tail. Example: "A - B - " becomes
            ' "A - B -", then "A - B ", then "A - B".
            Dim TituloSerie As String = ""
            For i1 = 0 To NumNiveles - 1
                TituloSerie &= nombreDesp(i1) & " - "
            Next
            TituloSerie = TituloSerie.TrimEnd(" ")
            TituloSerie = TituloSerie.TrimEnd("-")
            TituloSerie = TituloSerie.TrimEnd(" ")
            If LectorDatos.CodFecha = -14 Then
                ' In the multi-series view, earlier series are cleared. In month mode, points add
                ' to the chart that was cleared when the box was checked.
                If CB_SR_Mensual.Checked = False Then GrafPrincipal.LimpiarGrafico()
                Dim numeroSeries As Integer
                numeroSeries = 0
                ' Counts the rows after claveIndex that share its first three names and stops at
                ' the first that differs, so an element's rows must be adjacent. Example: a match
                ' at row 10 where rows 11 and 12 share the names and row 13 does not gives
                ' numeroSeries = 2, so rows 10 to 12 are charted.
                For i1 = claveIndex + 1 To DT_Contenido.Rows.Count - 1
                    If DT_Contenido.Rows(i1).Item(0) = DT_Contenido.Rows(claveIndex).Item(0) Then
                        If DT_Contenido.Rows(i1).Item(1) = DT_Contenido.Rows(claveIndex).Item(1) Then
                            If DT_Contenido.Rows(i1).Item(2) = DT_Contenido.Rows(claveIndex).Item(2) Then
                                numeroSeries += 1
                            Else : Exit For
                            End If
                        Else : Exit For
                        End If
                    Else : Exit For
                    End If
                Next
                If CB_SR_Meses.Enabled = False Then
                    ' numeroSeries is the last index, so numeroSeries + 1 colours are built.
                    vectorColor(numeroSeries) 'crear vector de colores
                    For i1 = 0 To numeroSeries
                        ' Colours are set by the position i1 in Chart1.Series. That lines up with
                        ' the rows when each AnyadirSerie call adds one series to the chart
                        ' emptied above; CB_SR_Meses is enabled only while CB_SR_Mensual is
                        ' checked.
                        GrafPrincipal.AnyadirSerie(LectorDatos.DameVectorValoresX(DT_Contenido.Rows(claveIndex + i1).Item("CodOrden")), DT_Contenido.Rows(claveIndex + i1).Item("CodOrden"))
                        GrafPrincipal.Chart1.Series(i1).Color = vtColores(i1)
                    Next
                    Dim CodResultadoGraf As Integer = 0
                    ' Takes the third-level code of the first row whose first and third names
                    ' equal the visible texts. When none matches, CodResultadoGraf stays 0 and the
                    ' axis title is left unchanged.
                    For i1 = 0 To DT_Codigos.Rows.Count - 1
                        If DT_Contenido.Rows(i1).Item(0) = CB_S8.Text Then
                            If DT_Contenido.Rows(i1).Item(2) = CB_S6.Text Then
                                CodResultadoGraf = DT_Contenido.Rows(i1).Item(2 + NumNiveles)
                                Exit For
                            End If
                        End If
                    Next
                    ' The codes in the first case switch every series to stacked area with a
                    ' reversed legend. Codes matching no case, including 0, leave the axis title
                    ' as it was.
                    Select Case CodResultadoGraf
                        Case 422, 712, 714, 716, 718 'parámetro de control
                            'cambiar a type stacked
                            For i1 = 0 To GrafPrincipal.Chart1.Series.Count - 1
                                GrafPrincipal.Chart1.Series(i1).ChartType = DataVisualization.Charting.SeriesChartType.StackedArea
                            Next
                            GrafPrincipal.Chart1.Legends(0).LegendItemOrder = DataVisualization.Charting.LegendItemOrder.ReversedSeriesOrder
                            GrafPrincipal.ModuleEdicion.CB_Series.SelectedIndex = 0
                            GrafPrincipal.TituloEjeY = "Probabilidad"
                        Case 711, 715 : GrafPrincipal.TituloEjeY = "Volumen"
                        Case 713, 717 : GrafPrincipal.TituloEjeY = "Déficit"
                    End Select
                    GrafPrincipal.TítuloPrincipal = TituloSerie
                Else
                    ' Month mode: builds one line series named after the month, with one point per
                    ' row of the run.
                    Dim IndiceSerie As Integer
                    If CB_SR_Meses.SelectedIndex = -1 Then
                        GrafPrincipal.CambiarMensaje = "No hay ningún mes seleccionado."
                        Exit Sub
                    End If
                    Try
                        ' Series names must be unique in the chart, so adding the same month twice
                        ' throws and is reported as a repeat.
                        GrafPrincipal.Chart1.Series.Add(CB_SR_Meses.SelectedItem)
                    Catch ex As Exception
                        GrafPrincipal.CambiarMensaje = "Ya ha añadido esta serie."
                        Exit Sub
                    End Try
                    IndiceSerie = GrafPrincipal.Chart1.Series.Count - 1
                    LectorDatos.TipoSerie = ControlDatosLib.TipoSeries.Series_Sin_Final
                    GrafPrincipal.Chart1.Series(IndiceSerie).XValueType = DataVisualization.Charting.ChartValueType.Auto
                    GrafPrincipal.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = ""

                    For i1 = 0 To numeroSeries
                        Dim ValoresSerie As String() = LectorDatos.DameSerie(DT_Contenido.Rows(claveIndex + i1).Item("CodOrden"))
                        ' X is 100 minus the row's X value, and Y is the entry of the row's series
                        ' at the month index. Example: an X value of 25 is plotted at 75.
                        GrafPrincipal.Chart1.Series(IndiceSerie).Points. _
                            AddXY((100 - CDbl(LectorDatos.DameVectorValoresX(DT_Contenido.Rows(claveIndex + i1).Item("CodOrden")))), ValoresSerie(CB_SR_Meses.SelectedIndex))
                    Next
                    GrafPrincipal.CargarSeriesEdicion("")
                    GrafPrincipal.Chart1.ChartAreas(0).AxisX.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
                    GrafPrincipal.TítuloPrincipal = "Probabilidad de no excedencia en " & CB_S7.Text
                    GrafPrincipal.TituloEjeX = "Probabilidad"
                    GrafPrincipal.TituloEjeY = "Volumen"
                    GrafPrincipal.Chart1.Series(IndiceSerie).BorderWidth = 2
                    GrafPrincipal.Chart1.Series(IndiceSerie).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    GrafPrincipal.Chart1.Series(IndiceSerie).ToolTip = "#VALX - #VALY"
                    GrafPrincipal.Chart1.Series(IndiceSerie).ChartArea = "ChartArea1"
                    GrafPrincipal.BT_Refresh.Enabled = False
                    GrafPrincipal.BT_Table.Enabled = False
                End If
            Else
                ' claveCodigo is the row's CodOrden, its position before any FromDALVOLOR sort.
                If Not claveCodigo = -1 Then
                    GrafPrincipal.AnyadirSerie(TituloSerie, claveCodigo)
                    GrafPrincipal.CambiarMensaje = ""

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the drop-down width to the widest item text, but never narrower than the box itself.
    ''' </summary>
    Private Sub FindWidthForDropDown(ByVal Lista As ComboBox)
        Dim graficos As Graphics = Lista.CreateGraphics
        Dim listContainsDBItem As Boolean = Lista.DataSource IsNot Nothing AndAlso Lista.DisplayMember <> ""
        Dim maxItemWidth As Integer = Lista.Width
        Dim itemString As String
        Dim itemWidth As Integer
        For i As Integer = 0 To Lista.Items.Count - 1
            ' Bound items are DataRowView, so the text is read from the DisplayMember column; it
            ' must hold strings for the cast. Unbound items are cast directly.
            If listContainsDBItem Then
                itemString = DirectCast(DirectCast(Lista.Items(i), _
                          System.Data.DataRowView)(Lista.DisplayMember), String)
            Else
                itemString = DirectCast(Lista.Items(i), String)
            End If
            itemWidth = CInt(graficos.MeasureString(itemString, Lista.Font).Width)
            If itemWidth > maxItemWidth Then
                maxItemWidth = itemWidth
            End If
        Next
        Lista.DropDownWidth = maxItemWidth
        ' The Graphics object from CreateGraphics is released once every item is measured.
        graficos.Dispose()
    End Sub

    ''' <summary>
    ''' Builds UltimoIndice + 1 colours running from dark red through yellow, green and cyan to
    ''' blue, one per series in a run.
    ''' </summary>
    Sub vectorColor(ByVal UltimoIndice As Integer)
        ReDim vtColores(UltimoIndice)
        Dim TotalPasos As Long, proporcion As Double
        Dim Rojo, Verde, Azul As Integer

        Rojo = 255
        Verde = 0
        Azul = 0
        ' The first colour is always dark red and, when UltimoIndice is 0, the only one.
        vtColores(0) = Color.FromArgb(200, Verde, Azul)
        If UltimoIndice = 0 Then Exit Sub

        ' Spreads UltimoIndice + 1 colours over four ramps of 255 steps each (red to yellow, yellow
        ' to green, green to cyan, cyan to blue), proporcion being the step per series. Example
        ' with UltimoIndice = 4: proporcion = 1020 / 4 = 255, so each ramp gets one colour and the
        ' result is (200,0,0), (255,255,0), (0,255,0), (0,255,255), (0,0,255).
        TotalPasos = (255 * 4)
        proporcion = TotalPasos / UltimoIndice

        ' Each ramp gets as many colours as whole steps fit into it, and the leftover is carried
        ' into the next ramp to keep the spacing even across ramp edges. Example: with
        ' UltimoIndice = 1, proporcion = 1020 and every count is 0 except nAzul1 = 1. No loop
        ' runs, and the two colours are dark red and blue.
        Dim nRojo1 As Long = Fix(255 / proporcion)
        Dim ResR1amarilla As Long = 255 - nRojo1 * proporcion
        Dim nAmarillo1 As Long = Fix((255 + ResR1amarilla) / proporcion)
        Dim ResA1verde As Long = 255 + ResR1amarilla - nAmarillo1 * proporcion
        Dim nVerde1 As Long = Fix((255 + ResA1verde) / proporcion)
        Dim ResV1Azul As Long = 255 + ResA1verde - nVerde1 * proporcion
        Dim nAzul1 As Long = Fix((255 + ResV1Azul) / proporcion)
        Dim ResAz1Rojo As Long = 255 + ResV1Azul - nAzul1 * proporcion

        For i1 = 1 To nRojo1
            Verde = proporcion * i1
            vtColores(i1) = Color.FromArgb(Rojo, Verde, Azul)
        Next
        Verde = 255
        For i1 = 0 To nAmarillo1 - 1
            Rojo = 255 - (proporcion - ResR1amarilla) - proporcion * i1
            vtColores(i1 + nRojo1 + 1) = Color.FromArgb(Rojo, Verde, Azul)
        Next
        Rojo = 0
        For i1 = 0 To nVerde1 - 1
            Azul = proporcion * i1 + proporcion - ResA1verde
            vtColores(i1 + nRojo1 + nAmarillo1 + 1) = Color.FromArgb(Rojo, Verde, Azul)
        Next
        Azul = 255
        ' The last ramp stops one short, leaving the final slot to the fixed blue below.
        For i1 = 0 To (nAzul1 - 2)
            Verde = 255 - proporcion * i1 - (proporcion - ResV1Azul)
            vtColores(i1 + nRojo1 + nAmarillo1 + nVerde1 + 1) = Color.FromArgb(Rojo, Verde, Azul)
        Next
        ' The last series is always pure blue, whatever rounding the ramps gave.
        vtColores(UltimoIndice) = Color.FromArgb(0, 0, 255)
    End Sub


    ''' <summary>
    ''' Fills CB_S7 by name rather than by code: it adds plain items from the rows whose first name
    ''' column equals CB_S8's item, then clears every lower list.
    ''' </summary>
    Sub seleccionarCB()
        If CB_S8.SelectedIndex = -1 Then Exit Sub
        ' Warns first when the chosen type has rows with identical names at every level.
        BuscarRepetidos(CB_S8.SelectedItem.ToString)
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        If 1 < NumNiveles Then
            CB_S7.Items.Clear()
            Dim Filtro As String = "[" & DT_Contenido.Columns(0).ColumnName & "]='" & CB_S8.SelectedItem & "'"
            Dim TablaNivel As DataTable = DT_Contenido.Select(Filtro).CopyToDataTable.DefaultView.ToTable(True, DT_Contenido.Columns(0).ColumnName, DT_Contenido.Columns(1).ColumnName)
            Dim ir2 As Integer
            For ir2 = 0 To TablaNivel.Rows.Count - 1
                CB_S7.Items.Add(TablaNivel.Rows(ir2).Item(1).ToString)
            Next
        End If
        CB_S7.SelectedIndex = -1
        CB_S6.SelectedIndex = -1
        CB_S6.Items.Clear()
        CB_S5.SelectedIndex = -1
        CB_S5.Items.Clear()
        CB_S4.SelectedIndex = -1
        CB_S4.Items.Clear()
        CB_S3.SelectedIndex = -1
        CB_S3.Items.Clear()
        CB_S2.SelectedIndex = -1
        CB_S2.Items.Clear()
        CB_S1.SelectedIndex = -1
        CB_S1.Items.Clear()
        ' Same label switch as CB_S8's handler: for CodFecha -11, the second and third labels
        ' follow the type name.
        If LectorDatos.CodFecha = -11 Then
            If CB_S8.Text = "Toma Demanda" Then
                LB_S7.Text = "Nombre de la Demanda"
                LB_S6.Text = "Nombre de la Toma"
            ElseIf CB_S8.Text = "Parametro Control" Then
                LB_S7.Text = "Nombre del Acuífero"
                LB_S6.Text = "Nombre del Parámetro"
            Else
                Dim Etiquetas() As String = LectorDatos.DameEtiquetasDespleg
                LB_S7.Text = Etiquetas(1)
                LB_S6.Text = Etiquetas(2)
            End If
        End If
        ' The month controls are hidden and unchecked until a later selection shows them again.
        If LectorDatos.CodFecha = -14 Then
            CB_SR_Mensual.Visible = False
            CB_SR_Mensual.Checked = False
            CB_SR_Meses.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Compares every row whose first name equals NombreNivel1 with each later such row across all
    ''' remaining name columns. At the first full duplicate it shows a message and stops. With a
    ''' single level no columns are compared, Repetida stays False, and nothing is reported.
    ''' </summary>
    Sub BuscarRepetidos(ByVal NombreNivel1 As String)
        Dim NumNiveles As Integer = LectorDatos.DameEtiquetasDespleg.Length
        Dim colRepetidas(NumNiveles - 2) As String
        Dim Repetida As Boolean = False
        For j = 0 To DT_Contenido.Rows.Count - 1
            If DT_Contenido.Rows(j).Item(0).ToString = NombreNivel1 Then
                For i1 = 0 To NumNiveles - 2
                    colRepetidas(i1) = DT_Contenido.Rows(j).Item(i1 + 1).ToString
                Next
                For k = j + 1 To DT_Contenido.Rows.Count - 1
                    If DT_Contenido.Rows(k).Item(0).ToString = NombreNivel1 Then
                        For i2 = 0 To NumNiveles - 2
                            If DT_Contenido.Rows(k).Item(i2 + 1).ToString = colRepetidas(i2) Then
                                Repetida = True
                            Else
                                Repetida = False
                                Exit For
                            End If
                        Next
                        ' When CodFecha is -14, rows with repeated names are the runs that
                        ' anyadirSerie charts together, so no message is shown and the scan goes
                        ' on.
                        If Repetida = True Then
                            If LectorDatos.CodFecha <> -14 Then
                                GrafPrincipal.CambiarMensaje = "Hay almenos una combinación de resultados con el mismo nombre. Se representará la primera serie con dicha combinación."
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub

End Class
