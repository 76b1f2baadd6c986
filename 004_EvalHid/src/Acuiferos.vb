' Maintains the project's aquifer list. A grid bound to the shared aquifer table lets the user
' rename and delete aquifers, and a side list offers the groundwater elements (type 20) of a
' scenario of a simulation model, which can be moved into the grid. Loading a model builds a
' second database editor on the model file, picks a scenario, fills the side list and stores the
' path and scenario so the next opening reloads them. Every change ends in GuardaAcuiferos, which
' rewrites APO_ACUIFEROS from the shared table and then replaces that table with a fresh copy, so
' code holding the old reference sees stale data.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class Acuiferos

    ''''' VARIABLES GLOBALES ''''''

    Private Dt_CodAcuif As DataTable
    ''' <summary>
    ''' Holds the catchments whose outlet aquifer no longer exists after a deletion.
    ''' </summary>
    Private Dt_CodBorrado As DataTable
    ''' <summary>
    ''' Set when the user backs out of choosing a model file or a scenario.
    ''' </summary>
    Private NoCargar As Boolean
    ''' <summary>
    ''' True while an accepted deletion of several rows is running, so the per-row deleted event
    ''' waits for the last row before saving.
    ''' </summary>
    Private BorradoMultiple As Boolean = False
    ''' <summary>
    ''' True when the next UserDeletingRow event starts a new deletion and must ask for
    ''' confirmation; the later events of the same deletion skip the question.
    ''' </summary>
    Private inicioBorrado As Boolean = True
    ''' <summary>
    ''' Set when the user refuses a deletion; the remaining per-row events of that deletion are then
    ''' cancelled without asking.
    ''' </summary>
    Private cancelado As Boolean = False
    ''' <summary>
    ''' Counts the cancelled rows of a refused deletion until it equals the selected count, when all
    ''' flags reset.
    ''' </summary>
    Private cuentaRows As Integer = 0

    Private Sub Acuiferos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DG_Acuiferos.DataSource = Form1.Dt_Acuiferos
        ' Only the name column is shown; the code columns are hidden and are filled by this form
        ' itself.
        DG_Acuiferos.Columns(0).Visible = False
        DG_Acuiferos.Columns(2).Visible = False
        DG_Acuiferos.Columns(3).Visible = False
        DG_Acuiferos.Columns(1).HeaderText = My.Resources.HeaderNom
        DG_Acuiferos.RowHeadersWidth = 20
        ' Mono's grid fills the widths only as columns come and go, not when some are hidden.
        DG_Acuiferos.PerformLayout()

        ' Sorting is disabled for every column, so the grid order stays the table order.
        For i As Integer = 0 To DG_Acuiferos.Columns.Count - 1
            DG_Acuiferos.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' With a model already open, its editor is reused and only the side list is refilled;
        ' otherwise the stored path is read back from the project database.
        If (Form1.openModelo) Then
            BT_SelecModel.Enabled = False
            AñadeAcuifModelo()

        Else
            Try
                Form1.mcBDA.AbrirBDA()
                Dim dt As DataTable

                dt = Form1.mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                Form1.mcBDA.CerrarBDA()

                Dim ruta As String
                ' Takes the eleventh row by position among the CodModelo 9 rows. An empty EXTRA
                ' means no stored scenario, and 0 makes CargaBD_Aquatool ask for one; any failure,
                ' such as too few rows, is swallowed and leaves no model loaded.
                ruta = dt.Rows(10).Item("RUTA").ToString

                If dt.Rows(10).Item("EXTRA").ToString <> "" Then
                    Form1.Escenario = dt.Rows(10).Item("EXTRA").ToString
                Else
                    Form1.Escenario = 0
                End If

                If ruta <> "" Then
                    CargaBD_Aquatool(ruta)
                End If
            Catch ex As Exception
            End Try
        End If
        Try
            ' Hands the current table to the GIS form; errors there are ignored.
            FormGIS.Dame_DT_acuif = Form1.Dt_Acuiferos
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Acuiferos_UnLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        ' Moving the current cell away forces the grid to end the pending edit and push the value
        ' into the table before saving; the cell is then restored.
        If DG_Acuiferos.IsCurrentCellInEditMode Then
            DG_Acuiferos.SuspendLayout()
            Dim cel As DataGridViewCell = DG_Acuiferos.CurrentCell
            DG_Acuiferos.CurrentCell = Nothing
            DG_Acuiferos.EndEdit()
            DG_Acuiferos.CurrentCell = cel
            DG_Acuiferos.ResumeLayout()
        End If

        GuardaAcuiferos()
    End Sub

    Private Sub BT_SelecModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_SelecModel.Click

        'Abre una ventana para seleccionar los directorios donde se encuentran todos 
        'los archivos del modelo en Aquatool

        Dim ruta As String

        Dim opfd As New OpenFileDialog
        opfd.Title = My.Resources.SelecModelAqua
        If opfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ruta = opfd.FileName
        Else
            NoCargar = True
            Exit Sub
        End If

        opfd = Nothing

        CargaBD_Aquatool(ruta)
        ' The model counts as open only once it is loaded, which disables the button; after a
        ' cancelled scenario or a failed load it can be chosen again.
        If Not BT_SelecModel.Enabled Then Form1.openModelo = True

    End Sub

    Private Sub DG_Acuiferos_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DG_Acuiferos.UserDeletingRow
        Dim result As MsgBoxResult

        ' The grid raises this event once per selected row; only the first event of a deletion
        ' asks, with plural or singular wording.
        If DG_Acuiferos.SelectedRows.Count > 1 And inicioBorrado = True Then
            result = MsgBox(My.Resources.BorraAcuifMult, vbOKCancel, My.Resources.atencion)
            inicioBorrado = False
        ElseIf DG_Acuiferos.SelectedRows.Count < 2 And inicioBorrado = True Then
            result = MsgBox(My.Resources.BorraAcuif, vbOKCancel, My.Resources.atencion)
            inicioBorrado = False
        ElseIf cancelado = True Then
            e.Cancel = True
            cuentaRows += 1

            If cuentaRows = DG_Acuiferos.SelectedRows.Count Then
                inicioBorrado = True
                cancelado = False
                cuentaRows = 0
            End If

            Exit Sub
        End If


        ' For later events of an accepted deletion no question is asked, result keeps its default
        ' and they land in the Else branch.
        If result = MsgBoxResult.Cancel Then
            cancelado = True
            cuentaRows = 1
            e.Cancel = True

            ' With a single selected row no further events follow, so the flags reset at once.
            If cuentaRows = DG_Acuiferos.SelectedRows.Count Then
                inicioBorrado = True
                cancelado = False
                cuentaRows = 0
            End If

        Else

            cancelado = False

            ' For an accepted multi-row deletion the flag stays set and inicioBorrado stays false.
            ' As rows leave the grid the selected count drops, and the event that sees one row
            ' resets inicioBorrado and clears BorradoMultiple, so only the last deleted row
            ' triggers the save.
            If DG_Acuiferos.SelectedRows.Count > 1 Then
                BorradoMultiple = True
                Exit Sub
            Else
                inicioBorrado = True
            End If

        End If

        BorradoMultiple = False

    End Sub

    Private Sub DG_Acuiferos_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DG_Acuiferos.UserDeletedRow
        ' Mono also raises this event when the edit of the new row is cancelled: that is no deletion.
        If e.Row Is Nothing Then Exit Sub
        If e.Row.IsNewRow Then Exit Sub

        ' Saves once per deletion: for a single row, for the last of several, or when only one
        ' grid row remains.
        If Not BorradoMultiple Or DG_Acuiferos.Rows.Count = 1 Then

            ' Saving first rewrites APO_ACUIFEROS without the deleted rows, so the join below
            ' finds the catchments still pointing at them.
            GuardaAcuiferos()

            Dim consulta As String
            Form1.mcBDA.AbrirBDA()
            ' The right join keeps each catchment whose outlet aquifer code has no matching
            ' aquifer; each such code is then set to 0 in APO_CUENCAS.
            Dt_CodBorrado = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.COD_ACUIF_DESAGUE FROM APO_ACUIFEROS RIGHT JOIN APO_CUENCAS ON APO_ACUIFEROS.cod_acuifero = APO_CUENCAS.COD_ACUIF_DESAGUE WHERE (((APO_ACUIFEROS.cod_acuifero) Is Null));", False)

            For Each row As DataRow In Dt_CodBorrado.Rows
                Dim cod_acuif As Integer = row.Item("COD_ACUIF_DESAGUE")
                consulta = "UPDATE APO_CUENCAS SET APO_CUENCAS.COD_ACUIF_DESAGUE = 0 WHERE (((APO_CUENCAS.COD_ACUIF_DESAGUE)=" & CStr(cod_acuif) & "));"
                Form1.mcBDA.InserSQL(consulta)
            Next

            Form1.mcBDA.CerrarBDA()

        End If

    End Sub

    Private Sub DG_Acuiferos_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DG_Acuiferos.KeyDown
        ' Keyboard deletions go through a shared helper that receives both deletion handlers, so
        ' they follow the same confirmation and save path.
        FuncionesEspeciales.BorraFilas(DG_Acuiferos, e, AddressOf DG_Acuiferos_UserDeletingRow, AddressOf DG_Acuiferos_UserDeletedRow)
    End Sub

    Private Sub DG_Acuiferos_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DG_Acuiferos.CellEndEdit
        ' Finished edits of the new row are committed through a helper that calls GuardaAcuiferos.
        FuncionesEspeciales.TerminaFilaNueva(DG_Acuiferos, e.RowIndex, AddressOf GuardaAcuiferos)
    End Sub

    Private Sub DG_Acuiferos_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DG_Acuiferos.CurrentCellChanged
        FuncionesEspeciales.GuardaFilaNueva(DG_Acuiferos, AddressOf GuardaAcuiferos)
    End Sub

    Private Sub DG_Acuiferos_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DG_Acuiferos.UserAddedRow
    End Sub

    Public Sub CargaBD_Aquatool(ByVal rutaModelo As String)

        Try
            ' Builds the second editor on the chosen model file with the current scenario; a
            ' scenario of 0 means none has been chosen yet.
            Form1.mcBDA2 = New EditorBDA(rutaModelo, Form1.Escenario)

            If Form1.Escenario = 0 Then
                Form1.mcBDA2.AbrirBDA()
                Dim dtesc As DataTable = Form1.mcBDA2.dtConsultaBD("select NomEscenario, CodEscenario from Escenario", False)
                Form1.mcBDA2.CerrarBDA()


                ' With no scenarios in the model, the scenario stays 0.
                If dtesc.Rows.Count > 0 Then

                    ' The user picks a scenario by name; the chosen index maps back to the code in
                    ' column 1 of the same result, so the combo order must match the row order.
                    If dtesc.Rows.Count > 1 Then
                        FormEscenario.CB_Escenario.Items.Clear()
                        For Each Dr As DataRow In dtesc.Rows
                            FormEscenario.CB_Escenario.Items.Add(Dr(0).ToString)
                        Next
                        FormEscenario.ShowDialog()

                        ' Backing out drops the model editor and leaves the select button enabled.
                        If FormEscenario.NoEscenario Then
                            NoCargar = True
                            Form1.mcBDA2 = Nothing
                            Exit Sub
                        End If

                        Form1.Escenario = dtesc.Rows(FormEscenario.IndEscenario)(1)
                    Else
                        Form1.Escenario = dtesc.Rows(0)(1)

                    End If

                    Form1.mcBDA2.EscenarioProy = Form1.Escenario
                End If
            End If

        Catch ex As Exception
            ' Any failure while opening the model shows a message and stops before the path is
            ' stored.
            MsgBox(My.Resources.errorBDAquaTool, vbOKOnly, My.Resources.atencion)
            Exit Sub
        End Try


        'Agregar Apoyo y Subterraneo
        If AñadeAcuifModelo() Then
            ' Path and scenario are stored in row CodArchivo 10 of model 9 only when the side list
            ' filled; quotes in the path are doubled so the SQL string literal stays intact.
            Form1.mcBDA.AbrirBDA()
            Form1.mcBDA.InserSQL2("UPDATE APO_ARCHIVOS_SIMULACION SET APO_ARCHIVOS_SIMULACION.RUTA = """ & Replace(rutaModelo, """", """""") & """ WHERE (((APO_ARCHIVOS_SIMULACION.CodArchivo)=10) AND ((APO_ARCHIVOS_SIMULACION.CodModelo)=9));")

            Form1.mcBDA.InserSQL2("UPDATE APO_ARCHIVOS_SIMULACION SET APO_ARCHIVOS_SIMULACION.EXTRA = " & CStr(Form1.Escenario) & " WHERE (((APO_ARCHIVOS_SIMULACION.CodArchivo)=10) AND ((APO_ARCHIVOS_SIMULACION.CodModelo)=9));")


            Form1.mcBDA.CerrarBDA()
            BT_SelecModel.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns False on any failure, including when no model editor exists. Elements whose code
    ''' already appears in some row's COD_AQUATOOL are skipped; the rest are inserted at rising
    ''' positions, so they keep the query order ahead of any items the list already holds.
    ''' </summary>
    Public Function AñadeAcuifModelo() As Boolean

        Try
            Dim dt As DataTable

            Form1.mcBDA2.AbrirBDA()
            dt = Form1.mcBDA2.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM(TAuxEscElem) WHERE (((TAuxEscElem.CodTipoElem)=20) AND (TAuxEscElem.CodEscenario=" & CStr(Form1.Escenario) & "));", False)
            Form1.mcBDA2.CerrarBDA()

            Dim cont = 0
            Dim existe As Boolean = False
            For Each dr As DataRow In dt.Rows
                For Each dr2 As DataRow In Form1.Dt_Acuiferos.Rows


                    If dr2.Item("COD_AQUATOOL").ToString = dr.Item("CodElemento").ToString Then
                        existe = True
                        Exit For
                    End If
                Next
                If Not existe Then
                    LB_Acuif.Items.Insert(cont, dr.Item("NomElem"))

                    cont += 1
                End If
                existe = False
            Next

            Return True

        Catch ex As Exception
            MsgBox(My.Resources.errorAportaAquatool, vbOKOnly, My.Resources.atencion)
            Return False
        End Try

    End Function

    Public Sub GuardaAcuiferos()
        FuncionesEspeciales.SueltaFilaNueva(DG_Acuiferos, Form1.Dt_Acuiferos, "Nombre_acuifero")
        ' The database write below deletes and reinserts the whole table, so it does not depend on
        ' row states.
        Form1.Dt_Acuiferos.AcceptChanges()
        Dim consulta As String
        Dim iguales As Boolean = False
        Dim nodup As Integer = 2
        Dim nFilas As Integer = 0


        nFilas = Form1.Dt_Acuiferos.Rows.Count
        'comprueba si se están repitiendo nombres
        For i As Integer = 0 To nFilas - 2
            For j As Integer = i + 1 To nFilas - 1

                If Form1.Dt_Acuiferos.Rows(i)(1) = Form1.Dt_Acuiferos.Rows(j)(1) Then
                    Form1.Dt_Acuiferos.Rows(j)(1) = Form1.Dt_Acuiferos.Rows(j)(1) & "_(" & nodup & ")"
                    nodup += 1
                    iguales = True
                End If
            Next
            nodup = 2
        Next

        ' A failed rewrite only shows a message; the code updates and reloads below still run.
        If Not Form1.mcBDA.ActualizaTabla(Form1.Dt_Acuiferos, "Delete APO_ACUIFEROS.* FROM APO_ACUIFEROS;", "cod_acuifero", "INSERT INTO APO_ACUIFEROS(cod_acuifero, Nombre_acuifero) VALUES (", Form1.SCampos_NomAcuiferos) Then
            MsgBox(My.Resources.ActualizaTabla)
        End If

        Form1.mcBDA.AbrirBDA()
        ' The insert covers only code and name, so the two external codes are written row by row
        ' afterwards. DBNull becomes the SQL keyword Null, and other values are concatenated
        ' unquoted.
        For Each row As DataRow In Form1.Dt_Acuiferos.Rows
            Dim codGis, codAquatool As Object
            If IsDBNull(row.Item("COD_GIS")) Then
                codGis = "Null"
            Else
                codGis = row.Item("COD_GIS")
            End If

            If IsDBNull(row.Item("COD_AQUATOOL")) Then
                codAquatool = "Null"
            Else
                codAquatool = row.Item("COD_AQUATOOL")
            End If

            consulta = "UPDATE APO_ACUIFEROS SET APO_ACUIFEROS.COD_GIS = " & codGis & ", APO_ACUIFEROS.COD_AQUATOOL = " & codAquatool & "  WHERE (((APO_ACUIFEROS.cod_acuifero)=" & row.Item("cod_acuifero") & "));"
            Form1.mcBDA.InserSQL2(consulta)

        Next
        Form1.mcBDA.CerrarBDA()

        Form1.mcBDA.AbrirBDA()
        ' Reloading replaces the shared table object. The grid is rebound, and the hidden columns
        ' and header are set again because the new source regenerates the columns.
        Form1.Dt_Acuiferos = Form1.mcBDA.dtConsultaBD("SELECT * FROM APO_ACUIFEROS", False)
        Form1.mcBDA.CerrarBDA()

        DG_Acuiferos.DataSource = Form1.Dt_Acuiferos
        DG_Acuiferos.Columns(0).Visible = False
        DG_Acuiferos.Columns(2).Visible = False
        DG_Acuiferos.Columns(3).Visible = False
        DG_Acuiferos.Columns(1).HeaderText = My.Resources.HeaderNom
        DG_Acuiferos.PerformLayout()

        If iguales Then
            MsgBox(My.Resources.ACuifDupli)
        End If

        Try
            FormGIS.Dame_DT_acuif = Form1.Dt_Acuiferos
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BT_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Left.Click


        ' ind is never advanced: every path through the loop calls QuitaElemento on the current
        ' item, and the loop ends only if that takes it out of SelectedItems.
        Dim ind As Integer = 0
        Dim CodAquatool As Integer
        Dim codigo As Integer = 0

        ' Saving first reloads the table from the database before the highest code is looked up.
        GuardaAcuiferos()

        Form1.mcBDA2.AbrirBDA()
        Dim dt As DataTable = Form1.mcBDA2.dtConsultaBD("SELECT TAuxEscElem.NomElem, TAuxEscElem.CodElemento FROM(TAuxEscElem) WHERE (((TAuxEscElem.CodTipoElem)=20) AND (TAuxEscElem.CodEscenario=" & CStr(Form1.Escenario) & "));", False)
        Form1.mcBDA2.CerrarBDA()

        ' New codes continue above the largest cod_acuifero; with an empty table the first new row
        ' gets 1.
        For Each dr As DataRow In Form1.Dt_Acuiferos.Rows
            If codigo < dr.Item("cod_acuifero") Then
                codigo = dr.Item("cod_acuifero")
            End If
        Next

        ' With nothing selected in the side list, the save above is the only effect.
        If LB_Acuif.SelectedIndex = -1 Then Exit Sub

        While (ind < LB_Acuif.SelectedItems.Count)

            ' Names map back to element codes through the scenario query, using the first match by
            ' name.
            For Each dr As DataRow In dt.Rows
                If dr.Item("NomElem") = LB_Acuif.SelectedItems(ind) Then
                    CodAquatool = dr.Item("CodElemento")
                    Exit For
                End If
            Next


            ' An element already linked to an aquifer is reported and dropped from the list
            ' instead of being added twice.
            For Each dr2 As DataRow In Form1.Dt_Acuiferos.Rows
                If Not IsDBNull(dr2.Item("COD_AQUATOOL")) Then
                    If CodAquatool = dr2.Item("COD_AQUATOOL").ToString Then
                        MsgBox(My.Resources.PDSubtAgregado & LB_Acuif.SelectedItems(ind), vbOKOnly, My.Resources.atencion)
                        FuncionesEspeciales.QuitaElemento(LB_Acuif, LB_Acuif.SelectedItems(ind))

                        Continue While
                    End If
                End If
            Next

            ' Example: with highest code 7 and two selected elements, the new rows get codes 8 and
            ' 9, each with its element code in column 3.
            Form1.Dt_Acuiferos.Rows.Add()
            Form1.Dt_Acuiferos.Rows(Form1.Dt_Acuiferos.Rows.Count - 1).Item(0) = codigo + 1
            Form1.Dt_Acuiferos.Rows(Form1.Dt_Acuiferos.Rows.Count - 1).Item(1) = LB_Acuif.SelectedItems(ind)
            Form1.Dt_Acuiferos.Rows(Form1.Dt_Acuiferos.Rows.Count - 1).Item(3) = CodAquatool


            FuncionesEspeciales.QuitaElemento(LB_Acuif, LB_Acuif.SelectedItems(ind))

            codigo += 1

        End While

        ' The final save writes the new rows and their external codes, then refreshes the grid.
        GuardaAcuiferos()

    End Sub
End Class
