''' <summary>
''' Keeps the outfall table Form1.Dt_DesAgues, shown in DG_Desagues, in step with the database and
''' with the elements of a second model opened through Form1.mcBDA2. On load the form either reuses
''' the open model or reopens the path and scenario stored in APO_ARCHIVOS_SIMULACION.
''' CargaBD_Aquatool settles the scenario, and AñadeAportaModelo lists in LB_Desagues the model's
''' type-20 elements that no row yet links by COD_AQUATOOL. BT_Left turns selected list items into
''' new table rows. GuardaDesagues saves: it runs on close, after deletions and around moves, and is
''' handed to the grid's edit helpers. The deletion handlers share inicioBorrado, cancelado,
''' cuentaRows and BorradoMultiple, so one prompt covers a multi-row deletion.
''' </summary>
Public Class PT_Desag

    Dim Dt_CodDesague As DataTable

    ''' <summary>
    ''' Filled in UserDeletedRow with the basin outfall codes that no longer match any row of
    ''' APO_PUNTOS_DESAGUE.
    ''' </summary>
    Dim Dt_CodBorrado As DataTable

    ''' <summary>
    ''' Set to True when the file dialog or the scenario choice is cancelled.
    ''' </summary>
    Dim NoCargar As Boolean

    ''' <summary>
    ''' True while a confirmed multi-row deletion is still running, so that UserDeletedRow skips the
    ''' save and cleanup for every row but the last.
    ''' </summary>
    Dim BorradoMultiple As Boolean = False

    ''' <summary>
    ''' True when the next UserDeletingRow call starts a new deletion and must show the prompt;
    ''' later rows of the same deletion see False.
    ''' </summary>
    Dim inicioBorrado As Boolean = True

    ''' <summary>
    ''' Remembers a Cancel answer so the remaining selected rows of the same deletion are cancelled
    ''' without asking again.
    ''' </summary>
    Dim cancelado As Boolean = False

    ''' <summary>
    ''' Counts the rows cancelled so far in a cancelled deletion; when it reaches the selected
    ''' count, the deletion state is reset.
    ''' </summary>
    Dim cuentaRows As Integer = 0

    Private Sub PT_Desag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Columns 0, 2 and 3 are hidden and only the name in column 1 is editable; BT_Left writes
        ' the model code into column 3 by index, so the table's column order matters.
        Me.DG_Desagues.DataSource = Form1.Dt_DesAgues
        Me.DG_Desagues.Columns(0).Visible = False
        Me.DG_Desagues.Columns(2).Visible = False
        Me.DG_Desagues.Columns(3).Visible = False
        Me.DG_Desagues.Columns(1).HeaderText = My.Resources.HeaderNom
        Me.DG_Desagues.RowHeadersWidth = 20
        ' Mono's grid fills the widths only as columns come and go, not when some are hidden.
        Me.DG_Desagues.PerformLayout()
        Dim i As Integer
        For i = 0 To DG_Desagues.Columns.Count - 1
            DG_Desagues.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' With a model already open, its object in Form1.mcBDA2 is reused and only the list is
        ' rebuilt; otherwise the stored path and scenario are read back.
        If Form1.openModelo = True Then
            Me.BT_SelecModel.Enabled = False
            Me.AñadeAportaModelo()
        Else
            Try
                Dim dt As DataTable
                Form1.mcBDA.AbrirBDA()
                dt = Form1.mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                Form1.mcBDA.CerrarBDA()

                ' Row index 10 of the CodModelo 9 rows is read, while CargaBD_Aquatool writes the
                ' row with CodArchivo 10; the two meet when the codes run from 0 without gaps.
                Dim ruta As String = dt.Rows(10).Item("RUTA").ToString
                ' An empty EXTRA leaves Escenario at 0, which makes CargaBD_Aquatool ask for or
                ' pick a scenario again.
                If dt.Rows(10).Item("EXTRA").ToString <> "" Then
                    Form1.Escenario = dt.Rows(10).Item("EXTRA").ToString
                Else
                    Form1.Escenario = 0
                End If
                ' An empty path means no model was ever stored, so nothing is loaded and the list
                ' stays empty; any error here, such as fewer than 11 rows, is swallowed too.
                If ruta <> "" Then
                    Call Me.CargaBD_Aquatool(ruta)
                End If
            Catch ex As Exception

            End Try

        End If


        Try
            ' FormGIS gets the same table object; a failure to reach it is ignored.
            FormGIS.Dame_DT_desag = Form1.Dt_DesAgues
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PT_Desag_UnLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosing

        ' Clearing the current cell forces the pending edit into the bound row before the save;
        ' the cell is then made current again.
        If DG_Desagues.IsCurrentCellInEditMode Then
            Me.DG_Desagues.SuspendLayout()
            Dim cel As DataGridViewCell
            cel = DG_Desagues.CurrentCell
            DG_Desagues.CurrentCell = Nothing
            DG_Desagues.EndEdit()
            DG_Desagues.CurrentCell = cel
            Me.DG_Desagues.ResumeLayout()
        End If

        Call Me.GuardaDesagues()

    End Sub

    Private Sub BT_SelecModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_SelecModel.Click

        Dim OFD As OpenFileDialog
        Dim ruta As String

        OFD = New OpenFileDialog
        OFD.Title = My.Resources.SelecModelAqua

        If OFD.ShowDialog = DialogResult.OK Then
            ruta = OFD.FileName
        Else
            ' NoCargar is only set on cancel; the model and button are left as they were.
            NoCargar = True
            Exit Sub
        End If
        OFD = Nothing

        Call Me.CargaBD_Aquatool(ruta)
        ' The model counts as open only once it is loaded, which disables the button; after a
        ' cancelled scenario or a failed load it can be chosen again.
        If Not Me.BT_SelecModel.Enabled Then Form1.openModelo = True

    End Sub

    ''' <summary>
    ''' On a Cancel answer every selected row is cancelled. Example with three rows: the first gets
    ''' the prompt and sets cuentaRows 1, the next two raise it to 2 and 3, which equals the
    ''' selected count and resets the state. After an OK, later rows skip the prompt (result keeps
    ''' its default, not Cancel), so BorradoMultiple stays True until only one selected row is left;
    ''' that row resets inicioBorrado and clears BorradoMultiple.
    ''' </summary>
    Private Sub DG_Desagues_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DG_Desagues.UserDeletingRow
        '''''''''''''''''''''''''''''
        'ELIMINA UNA FILA DEL DATAGRID DE MANERA INDIVIDUAL

        Dim result As MsgBoxResult

        '''''''''''''''''''''''''''''
        'MENSAJE DE AVISO DE BORRADO AL SUPERAGREGAR
        If DG_Desagues.SelectedRows.Count > 1 And inicioBorrado = True Then
            result = MsgBox(My.Resources.BorraDesagMult, MsgBoxStyle.OkCancel, My.Resources.atencion)
            inicioBorrado = False
        Else
            If DG_Desagues.SelectedRows.Count < 2 And inicioBorrado = True Then
                result = MsgBox(My.Resources.BorraDesag, MsgBoxStyle.OkCancel, My.Resources.atencion)
                inicioBorrado = False
                '''''''''''''''''''''''''''''
                'ELIMINA VARIAS FILAS
            Else

                If cancelado = True Then
                    ''''''''''''''''''''''''''''
                    'SI HA CANCELADO EL BORRADO

                    e.Cancel = True
                    cuentaRows = cuentaRows + 1

                    If cuentaRows = DG_Desagues.SelectedRows.Count Then
                        inicioBorrado = True
                        cancelado = False
                        cuentaRows = 0
                    End If
                    Exit Sub
                End If

            End If
        End If

        ' For a single selected row cuentaRows already equals the count here, so the state
        ' resets at once.
        If result = MsgBoxResult.Cancel Then
            cancelado = True
            cuentaRows = 1
            e.Cancel = True
            If cuentaRows = DG_Desagues.SelectedRows.Count Then
                inicioBorrado = True
                cancelado = False
                cuentaRows = 0
            End If
        Else
            cancelado = False
            If DG_Desagues.SelectedRows.Count > 1 Then
                BorradoMultiple = True
                Exit Sub
            Else
                inicioBorrado = True
            End If

        End If

        BorradoMultiple = False

    End Sub

    ''' <summary>
    ''' The save and cleanup run once per deletion: after a single row, after the last row of a
    ''' multi-row deletion, or when the grid is down to one row.
    ''' </summary>
    Private Sub DG_Desagues_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DG_Desagues.UserDeletedRow
        ' Mono also raises this event when the edit of the new row is cancelled: that is no deletion.
        If e.Row Is Nothing Then Exit Sub
        If e.Row.IsNewRow Then Exit Sub
        '''''''''''''''''''''''''''''
        'DESPUES DE BORRAR UNA FILA DEL DATAGRID

        If BorradoMultiple = False Or DG_Desagues.Rows.Count = 1 Then

            '''''''''''''''''''''''''''''''
            'GUARDA LOS DESAGUES DE LOS DRENAJES EXTERIORES
            Call Me.GuardaDesagues()

            ''''''''''''''''''''''''''''''''''
            'OBTIENE LOS CODIGOS DE LOS DRENAJES EXTERIORES

            Dim consulta As String
            Dim cod As Integer

            Form1.mcBDA.AbrirBDA()
            ' The right join keeps every basin whose COD_DESAGUE_SUP matches no outfall, which
            ' takes in the codes of the rows just deleted. Each such code is set to 0; basins
            ' already at 0 match too when no outfall has code 0, and updating them changes
            ' nothing.
            Dt_CodBorrado = Form1.mcBDA.dtConsultaBD("SELECT APO_CUENCAS.COD_DESAGUE_SUP FROM APO_PUNTOS_DESAGUE RIGHT JOIN APO_CUENCAS ON APO_PUNTOS_DESAGUE.Cod_puntos_desague = APO_CUENCAS.COD_DESAGUE_SUP WHERE (((APO_PUNTOS_DESAGUE.Cod_puntos_desague) Is Null));", False)

            For Each row As DataRow In Dt_CodBorrado.Rows
                cod = row("COD_DESAGUE_SUP")
                consulta = "UPDATE APO_CUENCAS SET APO_CUENCAS.COD_DESAGUE_SUP = 0 WHERE (((APO_CUENCAS.COD_DESAGUE_SUP)=" & cod & "));"
                Form1.mcBDA.InserSQL(consulta)
            Next
            Form1.mcBDA.CerrarBDA()
        End If


    End Sub

    Private Sub DG_Desagues_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DG_Desagues.KeyDown
        ' Deletion by key goes through FuncionesEspeciales.BorraFilas, which is given both
        ' deletion handlers.
        FuncionesEspeciales.BorraFilas(DG_Desagues, e, AddressOf DG_Desagues_UserDeletingRow, AddressOf DG_Desagues_UserDeletedRow)
    End Sub

    Private Sub DG_Desagues_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DG_Desagues.CellEndEdit
        ' The helpers for ending an edit and changing cell get GuardaDesagues, so committing a new
        ' row can trigger the full save.
        FuncionesEspeciales.TerminaFilaNueva(DG_Desagues, e.RowIndex, AddressOf GuardaDesagues)
    End Sub

    Private Sub DG_Desagues_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DG_Desagues.CurrentCellChanged
        FuncionesEspeciales.GuardaFilaNueva(DG_Desagues, AddressOf GuardaDesagues)
    End Sub

    Private Sub DG_Desagues_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DG_Desagues.UserAddedRow

    End Sub

    ''' <summary>
    ''' Builds the model's editor from the path and the current scenario, then fixes the scenario if
    ''' it is still 0. With no scenarios it stays 0, with one that scenario's code is used, and with
    ''' several FormEscenario chooses one, whose IndEscenario indexes dtesc in the order the combo
    ''' was filled.
    ''' </summary>
    Public Sub CargaBD_Aquatool(ByVal rutaModelo As String)
        Dim dtesc As DataTable

        Try
            Form1.mcBDA2 = New EditorBDA(rutaModelo, Form1.Escenario)

            If Form1.Escenario = 0 Then

                Form1.mcBDA2.AbrirBDA()
                dtesc = Form1.mcBDA2.dtConsultaBD("select NomEscenario, CodEscenario from Escenario", False)
                Form1.mcBDA2.CerrarBDA()

                If dtesc.Rows.Count > 0 Then
                    ''''''''''''''''''''''''''''''''''''''
                    'ELIGE EL ESCENARIO PARA CARGAR EL MODELO
                    If dtesc.Rows.Count > 1 Then
                        FormEscenario.CB_Escenario.Items.Clear()
                        For Each row As DataRow In dtesc.Rows
                            FormEscenario.CB_Escenario.Items.Add(row.Item(0).ToString)
                        Next

                        FormEscenario.ShowDialog()
                        ' Cancelling the scenario choice sets NoCargar and leaves without listing
                        ' outfalls or storing the path; the model's object is dropped, so writing
                        ' the files asks for the scenario again.
                        If FormEscenario.NoEscenario = True Then
                            Me.NoCargar = True
                            Form1.mcBDA2 = Nothing
                            Exit Sub
                        Else
                            Form1.Escenario = dtesc.Rows(FormEscenario.IndEscenario).Item(1)
                        End If
                    Else
                        Form1.Escenario = dtesc.Rows(0).Item(1)
                    End If
                    Form1.mcBDA2.EscenarioProy = Form1.Escenario

                End If
            End If

        Catch ex As Exception
            ' Any failure opening the model shows one message and returns before the list is
            ' filled, leaving the button enabled.
            MsgBox(My.Resources.errorBDAquaTool, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End Try

        '''''''''''''''''''''''''''
        'AÑADE LAS APORTACIONES DEL MODELO

        If Me.AñadeAportaModelo = True Then
            Form1.mcBDA.AbrirBDA()
            Form1.mcBDA.InserSQL2("UPDATE APO_ARCHIVOS_SIMULACION SET APO_ARCHIVOS_SIMULACION.RUTA = """ & Replace(rutaModelo, """", """""") & """ WHERE (((APO_ARCHIVOS_SIMULACION.CodArchivo)=10) AND ((APO_ARCHIVOS_SIMULACION.CodModelo)=9));")
            Form1.mcBDA.InserSQL2("UPDATE APO_ARCHIVOS_SIMULACION SET APO_ARCHIVOS_SIMULACION.EXTRA = " & Form1.Escenario & " WHERE (((APO_ARCHIVOS_SIMULACION.CodArchivo)=10) AND ((APO_ARCHIVOS_SIMULACION.CodModelo)=9));")
            Form1.mcBDA.CerrarBDA()
            Me.BT_SelecModel.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Returns False, after a message, on any failure, which makes CargaBD_Aquatool skip storing
    ''' the path. An element is listed only if no outfall row has the same COD_AQUATOOL, compared as
    ''' text. Items are inserted at a rising index, so they keep the query's order.
    ''' </summary>
    Public Function AñadeAportaModelo() As Boolean
        Try

            Dim dt As DataTable
            Dim Ind As Integer
            Dim esta As Boolean
            Form1.mcBDA2.AbrirBDA()
            dt = Form1.mcBDA2.dtConsultaBD("SELECT TAuxEscElem.CodElemento, TAuxEscElem.NomElem FROM(TAuxEscElem) WHERE (((TAuxEscElem.CodTipoElem)=20) AND (TAuxEscElem.CodEscenario=" & Form1.Escenario & "));", False)
            Form1.mcBDA2.CerrarBDA()
            Ind = 0
            esta = False
            For Each row As DataRow In dt.Rows
                For Each row2 As DataRow In Form1.Dt_DesAgues.Rows
                    If row2("COD_AQUATOOL").ToString = row("CodElemento").ToString Then
                        esta = True
                        Exit For
                    End If
                Next
                If esta = False Then
                    LB_Desagues.Items.Insert(Ind, row("NomElem"))
                    Ind = Ind + 1
                End If
                esta = False
            Next
            Return True

        Catch ex As Exception
            MsgBox(My.Resources.errorAportaAquatool, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' After a name change, every later path reads the reloaded table, so callers must not hold on
    ''' to earlier Form1.Dt_DesAgues rows.
    ''' </summary>
    Public Sub GuardaDesagues()

        ''''''''''''''''''''''''''''''''''''
        'FUNCION PARA GUARDAR LOS DESAGUES DE LOS DRENAJES EXTERIORES.
        FuncionesEspeciales.SueltaFilaNueva(DG_Desagues, Form1.Dt_DesAgues, "Nombre_puntos_desague")

        '''''''''CHEQUEA QUE LOS DESAGUES NO TENGAN EL MISMO NOMBRE
        Form1.Dt_DesAgues.AcceptChanges()
        Dim iguales As Boolean = False
        Dim nodup As Integer = 2

        Dim nFilas As Integer = 0
        nFilas = Form1.Dt_DesAgues.Rows.Count
        ' Each row is compared with every later row, and the suffix restarts at 2 for each i.
        ' Names A, A, A become A, A_(2), A_(3); names A, A_(2), A become A, A_(2), A_(2) on the
        ' first pass and then A, A_(2), A_(2)_(2).
        For i = 0 To nFilas - 2
            For j = i + 1 To nFilas - 1

                If Form1.Dt_DesAgues.Rows(i)(1) = Form1.Dt_DesAgues.Rows(j)(1) Then

                    ''''''''''''''''''''''
                    'CAMBIA EL NOMBRE DEL DESAGUE REPETIDO
                    Form1.Dt_DesAgues.Rows(j)(1) = Form1.Dt_DesAgues.Rows(j)(1) & "_(" & nodup & ")"
                    nodup = nodup + 1
                    iguales = True
                End If

            Next

            nodup = 2
        Next

        ''''''''''''''''''''''
        'MANDA LOS CAMBIOS DE Dt_DesAgues A LA BD

        If Form1.mcBDA.ActualizaTabla(Form1.Dt_DesAgues, "Delete APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE;", "Cod_puntos_desague", "INSERT INTO APO_PUNTOS_DESAGUE(Cod_puntos_desague, Nombre_puntos_desague) VALUES (", Form1.SCampos_NomDesagues) = False Then
            MsgBox(My.Resources.ActualizaTabla)
        End If

        Form1.mcBDA.AbrirBDA()

        Dim consulta As String
        Dim codGis As Object
        Dim codAquatool As Object
        For Each row As DataRow In Form1.Dt_DesAgues.Rows
            ' DBNull is written as the SQL literal Null, so a missing code clears the column
            ' instead of breaking the statement.
            If IsDBNull(row("COD_GIS")) Then
                codGis = "Null"
            Else
                codGis = row("COD_GIS")
            End If
            If IsDBNull(row("COD_AQUATOOL")) Then
                codAquatool = "Null"
            Else
                codAquatool = row("COD_AQUATOOL")
            End If
            consulta = "UPDATE APO_PUNTOS_DESAGUE SET APO_PUNTOS_DESAGUE.COD_GIS = " & codGis & ", APO_PUNTOS_DESAGUE.COD_AQUATOOL = " & codAquatool & "  WHERE (((APO_PUNTOS_DESAGUE.Cod_puntos_desague)=" & row("Cod_puntos_desague") & "));"
            Form1.mcBDA.InserSQL2(consulta)
        Next
        Form1.mcBDA.CerrarBDA()
        Form1.mcBDA.AbrirBDA()
        ''''''''''''''''''''''''
        'ACTUALIZA Dt_DesAgues
        Form1.Dt_DesAgues = Form1.mcBDA.dtConsultaBD("SELECT * FROM APO_PUNTOS_DESAGUE", False)
        Form1.mcBDA.CerrarBDA()

        ''''''''''''''''''''''''''
        'ACTUALIZA EL DATAGRID
        Me.DG_Desagues.DataSource = Form1.Dt_DesAgues
        Me.DG_Desagues.Columns(0).Visible = False
        Me.DG_Desagues.Columns(2).Visible = False
        Me.DG_Desagues.Columns(3).Visible = False
        Me.DG_Desagues.Columns(1).HeaderText = My.Resources.HeaderNom
        Me.DG_Desagues.PerformLayout()

        If iguales Then
            MsgBox(My.Resources.DesagDupli)
        End If


        Try
            FormGIS.Dame_DT_desag = Form1.Dt_DesAgues
        Catch ex As Exception

        End Try

    End Sub


    Private Sub BT_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Left.Click

        Dim codAquatool As Integer
        Dim ind As Integer = 0
        Dim codigo As Integer = 0
        Dim dt As DataTable

        ' Saving first makes the table match the database before the highest code is read.
        Call Me.GuardaDesagues()

        Form1.mcBDA2.AbrirBDA()
        dt = Form1.mcBDA2.dtConsultaBD("SELECT TAuxEscElem.NomElem, TAuxEscElem.CodElemento FROM(TAuxEscElem) WHERE (((TAuxEscElem.CodTipoElem)=20) AND (TAuxEscElem.CodEscenario=" & Form1.Escenario & "));", False)
        Form1.mcBDA2.CerrarBDA()

        ' New rows get codes above the highest existing one: with codes 1 and 4, two moved items
        ' get 5 and 6. An empty table starts at 1.
        For Each row As DataRow In Form1.Dt_DesAgues.Rows
            If codigo < row("Cod_puntos_desague") Then
                codigo = row("Cod_puntos_desague")
            End If
        Next

        If LB_Desagues.SelectedIndex <> -1 Then
            ' Removing an item from the ListBox also removes it from SelectedItems, so ind stays
            ' 0 and the loop consumes the selection until it is empty.
            Do While ind < LB_Desagues.SelectedItems.Count
                For Each row As DataRow In dt.Rows
                    If row("NomElem") = LB_Desagues.SelectedItems(ind) Then
                        codAquatool = row("CodElemento")
                        Exit For
                    End If
                Next

                ' An element already linked by COD_AQUATOOL is reported and dropped from the list
                ' without adding a row.
                For Each row As DataRow In Form1.Dt_DesAgues.Rows
                    If Not IsDBNull(row("COD_AQUATOOL")) Then
                        If codAquatool = row("COD_AQUATOOL").ToString Then
                            MsgBox(My.Resources.PDSuperAgregado & LB_Desagues.SelectedItems(ind), MsgBoxStyle.OkOnly, My.Resources.atencion)
                            FuncionesEspeciales.QuitaElemento(LB_Desagues, LB_Desagues.SelectedItems(ind))
                            Continue Do
                        End If
                    End If
                Next

                ' The new row holds the code in column 0, the list text as its name in column 1
                ' and the model code in column 3; the save that follows writes it to the database.
                Form1.Dt_DesAgues.Rows.Add()
                Form1.Dt_DesAgues.Rows(Form1.Dt_DesAgues.Rows.Count - 1)(0) = codigo + 1
                Form1.Dt_DesAgues.Rows(Form1.Dt_DesAgues.Rows.Count - 1)(1) = LB_Desagues.SelectedItems(ind)
                Form1.Dt_DesAgues.Rows(Form1.Dt_DesAgues.Rows.Count - 1)(3) = codAquatool
                FuncionesEspeciales.QuitaElemento(LB_Desagues, LB_Desagues.SelectedItems(ind))
                codigo = codigo + 1
            Loop

        Else
            ' With nothing selected, the method leaves without the second save.
            Exit Sub
        End If

        Call Me.GuardaDesagues()

    End Sub

End Class
