' Imports model parameters and initial conditions from an EvalHid .inp file into the database,
' switches the interface language, keeps the window state of all open forms in step, and exports
' accumulated EvalHid results to a database. The import parses the file with LectorXML and fills
' two invariant-culture DataTables, one row per value. It then sends each row to mcBDA as an
' UPDATE statement, in two batches, each opened and closed separately. The language handlers save
' the choice in My.Settings and rebuild the form only while abierto is False. The export finds
' file paths in APO_ARCHIVOS_SIMULACION and passes them to ControlDatosLib.
Imports DotSpatial.Data
Imports DotSpatial.Controls
Imports GestorDeDatos
Imports DotSpatial.Symbology
Imports System.IO
Imports System.Data
Imports System.Globalization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Menú de herramientas"
    ''' <summary>
    ''' Reads basin blocks from the chosen file, turns each value into a row with a numeric code,
    ''' then writes the rows into APO_PARAMETROS and APO_VAR_ESTADO.
    ''' </summary>
    Private Sub CargarParámetrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarParámetrosToolStripMenuItem.Click

        Dim fd As New OpenFileDialog
        With fd
            .Title = "Cargar archivo de datos de EvalHid (Apo_Modelos.inp)"
            .Filter = "Datos EvalHid (*.inp)|*.inp|Todos los archivos (*.*)|*.*"
        End With

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim lectorC As New LectorXML
            ' The model file is written in the ANSI code page with no XML declaration, so it is
            ' read as text in that code page.
            If lectorC.Lee(File.ReadAllText(fd.FileName, System.Text.Encoding.Default)) Then
                Dim numCuencas As String = lectorC.DameValor("N_CUENCAS", 0)
                ' The import stops silently, with no message, when N_CUENCAS is missing or empty.
                If numCuencas = "False" Or numCuencas = "" Then Exit Sub

                Dim dtBD_ParametrosMN As New DataTable
                With dtBD_ParametrosMN
                    ' The values in the file have a decimal point, whatever the system's culture.
                    .Locale = CultureInfo.InvariantCulture
                    .Columns.Add("CODIGO_CUENCA", GetType(Integer))
                    .Columns.Add("CODIGO_PARAMETRO", GetType(Integer))
                    .Columns.Add("VALOR_PARAMETRO", GetType(Double))
                    .Columns.Add("TIPO_MODELO", GetType(Integer))
                End With

                Dim dtBD_CondInicialesMN As New DataTable
                With dtBD_CondInicialesMN
                    .Locale = CultureInfo.InvariantCulture
                    .Columns.Add("CODIGO_CUENCA", GetType(Integer))
                    .Columns.Add("CODIGO_VARIABLE_ESTADO", GetType(Integer))
                    .Columns.Add("VALOR_VARIABLE_ESTADO", GetType(Double))
                    .Columns.Add("TIPO_MODELO", GetType(Integer))
                End With

                ' Each pass handles the p-th CUENCA element, found by position through CInt(p).
                For p As Double = 0 To CDbl(numCuencas) - 1
                    Dim lectorCuencaP As New LectorXML
                    ' The inner text of the p-th CUENCA element is wrapped in a root tag, so a
                    ' fresh LectorXML can parse it as its own document and find its child tags.
                    lectorCuencaP.Lee("<Cuenca1>" & lectorC.DameValor("CUENCA", CInt(p)) & "</Cuenca1>")
                    Dim cod_cuenca_P As String = lectorCuencaP.DameValor("CODIGO_CUENCA", 0)
                    Dim tipo_modelo_Cuenca As String = lectorCuencaP.DameValor("TIPO_MODELO_CUENCA", 0)

                    'Parámetros de cuenca
                    Dim arp_cuenca() As String = lectorCuencaP.DameValor("PARAMETROS_CUENCA", 0).Trim(" "c).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    ' Parameter codes are model type × 100 + 1 + position. For example,
                    ' TIPO_MODELO_CUENCA 2 with three values gives codes 201, 202 and 203. Basin
                    ' rows carry TIPO_MODELO 0.
                    For arp_c As Integer = 0 To arp_cuenca.Length - 1
                        dtBD_ParametrosMN.Rows.Add(cod_cuenca_P, CDbl(tipo_modelo_Cuenca) * 100 + 1 + arp_c, arp_cuenca(arp_c), 0)
                    Next
                    'Condiciones iniciales de cuenca
                    Dim arcp_cuenca() As String = lectorCuencaP.DameValor("COND_INI_VAR_ESTADO", 0).Trim(" "c).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    For arcp_c As Integer = 0 To arcp_cuenca.Length - 1
                        ' State-variable codes use a factor of 10 instead of 100. Model type 2
                        ' with two values gives codes 21 and 22.
                        dtBD_CondInicialesMN.Rows.Add(cod_cuenca_P, CDbl(tipo_modelo_Cuenca) * 10 + 1 + arcp_c, arcp_cuenca(arcp_c), 0)
                    Next

                    'Parámetros para el modelo de nieve
                    Dim tipo_modelo_nieve As String = lectorCuencaP.DameValor("TIPO_MODELO_NIEVE", 0)
                    ' Snow values are read only when TIPO_MODELO_NIEVE is present and not empty.
                    ' Otherwise the basin contributes only its basin-model rows.
                    If tipo_modelo_nieve <> "False" And tipo_modelo_nieve <> "" Then

                        'Parámetros de nieve
                        Dim arp_nieve() As String = lectorCuencaP.DameValor("PARAMETROS_NIEVE", 0).Trim(" "c).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        For arp_n As Integer = 0 To arp_nieve.Length - 1
                            ' Snow parameters follow the same code scheme as basin parameters but
                            ' with TIPO_MODELO 1. Snow type 1 with two values gives 101 and 102.
                            dtBD_ParametrosMN.Rows.Add(cod_cuenca_P, CDbl(tipo_modelo_nieve) * 100 + 1 + arp_n, arp_nieve(arp_n), 1)
                        Next
                        'Condiciones iniciales de nieve
                        Dim arcp_nieve() As String = lectorCuencaP.DameValor("COND_INI_VAR_ESTADO_NIEVE", 0).Trim(" "c).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        For arcp_n As Integer = 0 To arcp_nieve.Length - 1
                            ' Snow initial conditions use type × 10 + 1 + position, also with
                            ' TIPO_MODELO 1.
                            dtBD_CondInicialesMN.Rows.Add(cod_cuenca_P, CDbl(tipo_modelo_nieve) * 10 + 1 + arcp_n, arcp_nieve(arcp_n), 1)
                        Next
                    End If
                Next

                ' hayerr is set by either batch on failure. The second batch still runs when the
                ' first fails, and the success message appears only if both succeed.
                Dim hayerr As Boolean
                Try 'Introducir en la BD los parámetros leídos del archivo
                    mcBDA.AbrirBDA()
                    For Each drow As DataRow In dtBD_ParametrosMN.Rows
                        ' This UPDATE only changes rows that already exist for that basin, code
                        ' and model type. A code with no matching row is not added to the table.
                        mcBDA.InserSQL2("UPDATE APO_PARAMETROS SET APO_PARAMETROS.VALOR_PARAMETRO = " & FuncionesEspeciales.NumeroSQL(drow("VALOR_PARAMETRO")) & " WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & drow("CODIGO_CUENCA") & ") AND ((APO_PARAMETROS.CODIGO_PARAMETRO)=" & drow("CODIGO_PARAMETRO") & ") AND ((APO_PARAMETROS.TIPO_MODELO)=" & drow("TIPO_MODELO") & "));")
                    Next
                    mcBDA.CerrarBDA()
                Catch ex As Exception
                    MsgBox("Se ha producido algún error al introducir los parámetros en la base de datos.")
                    hayerr = True
                End Try
                Try 'Introducir en la BD las condiciones iniciales leídas del archivo
                    mcBDA.AbrirBDA()
                    For Each drow As DataRow In dtBD_CondInicialesMN.Rows
                        ' Initial conditions go into APO_VAR_ESTADO, matched on basin,
                        ' state-variable code and model type in the same way.
                        mcBDA.InserSQL2("UPDATE APO_VAR_ESTADO SET APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO = " & FuncionesEspeciales.NumeroSQL(drow("VALOR_VARIABLE_ESTADO")) & " WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & drow("CODIGO_CUENCA") & ") AND ((APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO)=" & drow("CODIGO_VARIABLE_ESTADO") & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=" & drow("TIPO_MODELO") & "));")
                    Next
                    mcBDA.CerrarBDA()
                Catch ex As Exception
                    MsgBox("Se ha producido algún error al introducir las condiciones iniciales en la base de datos.")
                    hayerr = True
                End Try
                If hayerr = False Then
                    MsgBox("Se han importado correctamente los parámetros y las condiciones iniciales a EvalHid.")
                End If
            Else
                ' LectorXML.Lee returned False for the file text, so nothing is written to the
                ' database.
                MsgBox("El archivo elegido no es válido. Debe tener la misma estructura que Apo_Modelos.inp.")
            End If
        End If
        fd = Nothing
    End Sub

    ''' <summary>
    ''' The chosen language is saved first, so it also applies at the next start even when the form
    ''' cannot be rebuilt now.
    ''' </summary>
    Private Sub EspañolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EspañolToolStripMenuItem.Click

        My.Settings.Idioma = "es"
        My.Settings.Save()

        If Me.abierto = False Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("es")
            ' The existing controls are cleared before InitializeComponent, so the controls it
            ' creates again are not added on top of the old ones.
            Me.Controls.Clear()
            Me.InitializeComponent()
            ' The controls come back in their designer state, so the data-dependent controls and
            ' menu items are disabled or hidden again here.
            Me.DG_Cuencas.Enabled = False
            Me.GB_Fechas.Enabled = False
            Me.GroupBox2.Enabled = False
            Me.GroupBox3.Enabled = False
            Me.GB_resumenes.Enabled = False
            Me.GroupBox4.Enabled = False
            Me.GroupBox5.Enabled = False
            Me.Label5.Enabled = False
            Me.BT_GIS.Enabled = False
            Me.LB_Result.Visible = False
            Me.CB_Resultados.Visible = False
            Me.OpcionesToolStripMenuItem.Visible = False
            Me.CargarParámetrosToolStripMenuItem.Enabled = False
            Me.ExportarResultadosABDToolStripMenuItem.Enabled = False
        Else
            ' When abierto is True, the form is not rebuilt, and the new language takes effect
            ' only after a restart.
            MsgBox(My.Resources.ReiniciarEvalHid, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the Spanish handler, but with the "en" culture.
    ''' </summary>
    Private Sub InglésToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InglésToolStripMenuItem.Click

        My.Settings.Idioma = "en"
        My.Settings.Save()

        If Me.abierto = False Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
            Me.Controls.Clear()
            Me.InitializeComponent()
            Me.DG_Cuencas.Enabled = False
            Me.GB_Fechas.Enabled = False
            Me.GroupBox2.Enabled = False
            Me.GroupBox3.Enabled = False
            Me.GB_resumenes.Enabled = False
            Me.GroupBox4.Enabled = False
            Me.GroupBox5.Enabled = False
            Me.Label5.Enabled = False
            Me.BT_GIS.Enabled = False
            Me.LB_Result.Visible = False
            Me.CB_Resultados.Visible = False
            Me.OpcionesToolStripMenuItem.Visible = False
            Me.CargarParámetrosToolStripMenuItem.Enabled = False
            Me.ExportarResultadosABDToolStripMenuItem.Enabled = False
        Else
            MsgBox(My.Resources.ReiniciarEvalHid, MsgBoxStyle.OkOnly, My.Resources.atencion)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Minimizing this form minimizes every open form, this one included. Any state other than
    ''' minimized or maximized sets every open form to Normal. Maximizing leaves the other forms as
    ''' they are.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If (WindowState = FormWindowState.Minimized) Then
            For Each frm As Form In Application.OpenForms
                frm.WindowState = FormWindowState.Minimized
            Next
        ElseIf (WindowState <> FormWindowState.Maximized) Then
            For Each frm As Form In Application.OpenForms
                frm.WindowState = FormWindowState.Normal
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sends the accumulated results file of the current scenario to a database through
    ''' ControlDatosLib.
    ''' </summary>
    Private Sub ExportarResultadosABDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarResultadosABDToolStripMenuItem.Click

        Dim controlDatos As New GestorDeDatos.ControlDatosLib

        Dim tablaDatos As DataTable
        Try
            Me.mcBDA.AbrirBDA()
            ' The ordering by CodArchivo matters, because the rows used below are picked by
            ' position, not by code.
            tablaDatos = Me.mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
            Me.mcBDA.CerrarBDA()
        Catch ex As Exception
            MsgBox("Se ha producido algún error en la consulta al archivo de resultados.")
            Exit Sub
        End Try

        ' The eighth row of the ordered query holds the results file path, relative to
        ' rutadirectorio.
        Dim rutaResultEH As String = IO.Path.Combine(rutadirectorio, tablaDatos.Rows(7).Item("RUTA").ToString) 'CodModelo=9

        If System.IO.File.Exists(rutaResultEH) Then
            ' Read without the FormatoFecha dialog: the export asks for no windows.
            controlDatos.refrescar = True
            controlDatos.RutaArchivResult(0) = rutaResultEH
            ' The trailing backslash is removed from the scenario folder before it is passed on.
            controlDatos.rutaEscenario = rutadirectorio.TrimEnd("\"c)
            ' The eleventh row of the same query supplies the path of the destination database.
            controlDatos.rutaBDAQT = tablaDatos.Rows(10).Item("RUTA").ToString
            controlDatos.CodEscenario = Escenario
            controlDatos.ExportarResultsToBD(False, Nothing, True, True)
        Else
            ' A missing results file ends the export with only this message.
            MsgBox("No hay resultados acumulados de EvalHid para exportar.")
            Exit Sub
        End If

    End Sub

End Class
