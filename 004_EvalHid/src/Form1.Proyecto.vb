Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Proyectos: nuevo, abrir y cerrar"

    Public Sub AbrirProyecto()
        'Abre el proyecto cuya base de datos está en rutaBD: la carpeta del proyecto es la de la base de datos
        Dim dtArchivos As DataTable
        Dim ruta As String

        LB_Cargando.Visible = True
        LB_Cargando.Refresh()
        rutadirectorio = Path.GetDirectoryName(rutaBD)
        mcBDA = New EditorBDA(rutaBD, Escenario)

        mcBDA.AbrirBDA()
        dtArchivos = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        mcBDA.CerrarBDA()
        Dim filasArchivos As Integer = 0
        If dtArchivos IsNot Nothing Then filasArchivos = dtArchivos.Rows.Count
        If filasArchivos < 12 Then
            MsgBox(My.Resources.BDIncorrecta, MsgBoxStyle.OkOnly, My.Resources.atencion)
            LB_Cargando.Visible = False
            mcBDA = Nothing
            Exit Sub
        End If
        'El escenario es el de la base de datos del modelo de cuenca (fila 10), si lo tiene, como en Acuíferos y Puntos de desagüe
        If dtArchivos.Rows(10).Item("EXTRA").ToString <> "" Then
            Escenario = dtArchivos.Rows(10).Item("EXTRA").ToString
        End If

        'Copias de seguridad de la base de datos y de las capas: al cerrar se conservan los cambios o se restauran
        If EsNuevo = False Then
            File.Copy(rutaBD, rutaBD & ".bak", True)
            ruta = rutadirectorio & "\Shapes_" & Path.GetFileNameWithoutExtension(rutaBD) & ".xml"
            If File.Exists(ruta) Then
                File.Copy(ruta, ruta & ".bak", True)
            End If
        End If

        'La carpeta del proyecto va en la RUTA de la fila 0 (RUTA_ESCENARIO): E2S.config nombra en ella los archivos de resultados
        mcBDA.AbrirBDA()
        Dim dts As DataSet = mcBDA.dtsetConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION WHERE APO_ARCHIVOS_SIMULACION.CodModelo = 9 ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", "APO_ARCHIVOS_SIMULACION")
        dts.Tables("APO_ARCHIVOS_SIMULACION").Rows(0).Item("RUTA") = rutadirectorio
        mcBDA.dtsetUpdateBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION;", "APO_ARCHIVOS_SIMULACION", dts)
        mcBDA.CerrarBDA()

        'Archivos de series: precipitación (tipo 1, fila 3), ETP (tipo 2, fila 4) y temperatura (tipo 3, fila 5)
        LimpiaVariables()
        CB_FechIni.Items.Clear()
        CB_FechFin.Items.Clear()
        CB_Acumulados.Items.Clear()
        GBfechas = False
        For tipo As Integer = 1 To 3
            ruta = RutaProyecto(dtArchivos.Rows(tipo + 2).Item("RUTA").ToString)
            If ruta <> "" AndAlso File.Exists(ruta) = False Then
                MsgBox(My.Resources.BusquedaArchivos & vbCrLf & ruta, MsgBoxStyle.OkOnly, My.Resources.atencion)
                ruta = PideArchivoSeries(tipo)
            End If
            If ruta <> "" Then
                ArchIncorr = False
                LecturaDetallada(ruta, tipo)
                'Las fechas salen del archivo de precipitación
                If tipo = 1 Then
                    GBfechas = Not ArchIncorr
                End If
            End If
        Next

        CreaDataTables()
        FormateoDataGrids()
        'Columna de botones que abre la información de la subcuenca (DG_Cuencas_CellClick)
        If DG_Cuencas.Columns.Contains("Botón") = False Then
            Dim boton As New DataGridViewButtonColumn
            boton.Name = "Botón"
            boton.HeaderText = ""
            boton.Text = "..."
            boton.UseColumnTextForButtonValue = True
            boton.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            boton.Width = 30
            DG_Cuencas.Columns.Add(boton)
        End If
        CargaFechas()
        ActivarElementos()
        CargaCB_Resultados()

        CargarParámetrosToolStripMenuItem.Enabled = True
        ExportarResultadosABDToolStripMenuItem.Enabled = True
        OpcionesToolStripMenuItem.Visible = True
        Me.Text = "EvalHid - " & rutaBD
        LB_Cargando.Visible = False
    End Sub

    Friend Function RutaProyecto(ByVal ruta As String) As String
        'Una RUTA es un nombre de archivo de la carpeta del proyecto o una ruta absoluta
        If ruta = "" Or Path.IsPathRooted(ruta) Then
            Return ruta
        End If
        Return rutadirectorio & "\" & ruta
    End Function

    Friend Function PideArchivoSeries(ByVal tipo As Integer) As String
        'Pide el archivo de series del tipo indicado (1=precipitación; 2=ETP; 3=temperatura) y, si es correcto, guarda su RUTA en el proyecto
        Dim ofd As New OpenFileDialog
        Dim ruta As String
        Select Case tipo
            Case 1
                ofd.Title = My.Resources.SeleccArcDePrec
            Case 2
                ofd.Title = My.Resources.SeleccArcDeETP
            Case 3
                ofd.Title = My.Resources.SeleccArcDeTemp
        End Select
        If ofd.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return ""
        End If
        ruta = ofd.FileName
        'Un archivo mal formado se rechaza con su aviso y no se guarda: se lee antes en un formulario aparte
        Dim prueba As New Form1
        prueba.LecturaDetallada(ruta, tipo)
        prueba.Dispose()
        If prueba.ArchIncorr Then
            Return ""
        End If

        'Fuera de la carpeta del proyecto se guarda la ruta absoluta, salvo que se copie en ella
        Dim rutaGuardada As String = ruta
        If Path.GetFullPath(Path.GetDirectoryName(ruta)) = Path.GetFullPath(rutadirectorio) Then
            rutaGuardada = Path.GetFileName(ruta)
        ElseIf MsgBox(My.Resources.CopiarAdirectorio, MsgBoxStyle.YesNo, My.Resources.atencion) = MsgBoxResult.Yes Then
            rutaGuardada = Path.GetFileName(ruta)
            ruta = rutadirectorio & "\" & rutaGuardada
            File.Copy(ofd.FileName, ruta, True)
        End If

        mcBDA.AbrirBDA()
        Dim dts As DataSet = mcBDA.dtsetConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION WHERE APO_ARCHIVOS_SIMULACION.CodModelo = 9 ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", "APO_ARCHIVOS_SIMULACION")
        dts.Tables("APO_ARCHIVOS_SIMULACION").Rows(tipo + 2).Item("RUTA") = rutaGuardada
        mcBDA.dtsetUpdateBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM APO_ARCHIVOS_SIMULACION;", "APO_ARCHIVOS_SIMULACION", dts)
        mcBDA.CerrarBDA()
        Return ruta
    End Function

    Private Function CierraProyecto() As Boolean
        'Cierra el proyecto abierto igual que al salir: guarda y pregunta si se conservan los cambios
        Dim cierre As New System.ComponentModel.CancelEventArgs
        Form1_UnLoad(Me, cierre)
        If cierre.Cancel Then
            Return False
        End If
        LimpiarTodo()
        Return True
    End Function

    Private Sub NuevoProyectoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoProyectoToolStripMenuItem.Click
        'Crea un proyecto como copia de la base de datos por defecto, en la carpeta y con el nombre que se elijan
        Dim rutaDefecto As String = Application.StartupPath & "\EvalHid.mdb"
        If File.Exists(rutaDefecto) = False Then
            MsgBox(My.Resources.NoBDdefecto, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If

        Dim sfd As New SaveFileDialog
        sfd.Title = My.Resources.SelecNomGuardar
        sfd.Filter = My.Resources.FilterBD
        sfd.OverwritePrompt = False
        If sfd.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        If File.Exists(sfd.FileName) Then
            MsgBox(My.Resources.ArchivProyectYaExiste, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If
        If CierraProyecto() = False Then
            Exit Sub
        End If

        rutaBD = sfd.FileName
        File.Copy(rutaDefecto, rutaBD)
        rutadirectorio = Path.GetDirectoryName(rutaBD)
        mcBDA = New EditorBDA(rutaBD, Escenario)
        For tipo As Integer = 1 To 3
            PideArchivoSeries(tipo)
        Next
        EsNuevo = True
        AbrirProyecto()
    End Sub

    Private Sub AbrirProyectoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbrirProyectoToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog
        ofd.Title = My.Resources.SelecBD
        ofd.Filter = My.Resources.FilterBD
        If ofd.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        If CierraProyecto() = False Then
            Exit Sub
        End If
        rutaBD = ofd.FileName
        AbrirProyecto()
    End Sub

#End Region

#Region "Opciones"

    Private Sub OpcionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpcionesToolStripMenuItem.Click
        'Unidades de superficie y volumen: la marcada (Checked = 1) es la que se escribe en el archivo de configuración
        Dim dtUnidades As DataTable
        Dim opcion As ToolStripMenuItem
        mcBDA.AbrirBDA()
        dtUnidades = mcBDA.dtConsultaBD("SELECT APO_UNIDADES.* FROM APO_UNIDADES;", False)
        mcBDA.CerrarBDA()
        OpcionesToolStripMenuItem.DropDownItems.Clear()
        For Each fila As DataRow In dtUnidades.Rows
            opcion = New ToolStripMenuItem(fila("Descripcion").ToString)
            opcion.Checked = (fila("Checked") = 1)
            AddHandler opcion.Click, AddressOf UnidadesElegidas
            OpcionesToolStripMenuItem.DropDownItems.Add(opcion)
        Next
        OpcionesToolStripMenuItem.ShowDropDown()
    End Sub

    Private Sub UnidadesElegidas(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim elegida As Integer = OpcionesToolStripMenuItem.DropDownItems.IndexOf(sender)
        Dim dts As DataSet
        Dim correcto As Boolean
        mcBDA.AbrirBDA()
        dts = mcBDA.dtsetConsultaBD("SELECT APO_UNIDADES.* FROM APO_UNIDADES;", "APO_UNIDADES")
        For i As Integer = 0 To dts.Tables("APO_UNIDADES").Rows.Count - 1
            If i = elegida Then
                dts.Tables("APO_UNIDADES").Rows(i).Item("Checked") = 1
            Else
                dts.Tables("APO_UNIDADES").Rows(i).Item("Checked") = 0
            End If
        Next
        correcto = mcBDA.dtsetUpdateBD("SELECT APO_UNIDADES.* FROM APO_UNIDADES;", "APO_UNIDADES", dts)
        mcBDA.CerrarBDA()
        If correcto = False Then
            MsgBox(My.Resources.errorCambioUnidades, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
    End Sub

#End Region

End Class
