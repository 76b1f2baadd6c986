Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub LecturaDetallada(ByVal ruta As String, ByVal tipo As Integer)
        'Lectura de los archivos para conocer las fechas iniciales de las series así como las series SubCu. 
        'El parámetro tipo indicar al tipo de archivo que se va a leer: 1=apo; 2=etp; 3=temp
        Dim archivolink As System.IO.StreamReader
        Dim seccion As String = ""
        Dim MaxSeries As Integer
        Dim hayseries As Boolean = False 'indica que ya hemos cargado el número de series

        archivolink = New System.IO.StreamReader(ruta, System.Text.Encoding.Default)
        Dim datos As String = ""
        ' There is one flag per required section: NUMEROSERIES, TITULOS, CONFIGTABLA and SERIES.
        ' All four must end True for the file to be accepted.
        ReDim SeccionesCorrectas(3)

        Try 'preparada para los errores

            'Indicamos a qué línea del archivo vamos a acceder
            While archivolink.Peek <> -1
                datos = archivolink.ReadLine() 'lee línea del documento
                ' A String compared with Nothing is also equal when it is empty, so one blank line
                ' is skipped here. A second blank line in a row is read as content.
                If datos = Nothing Then
                    datos = archivolink.ReadLine()
                End If
                ' After the first series row, every further line is taken as a series row, up to
                ' the closing </SERIES>.
                If hayseries = False Then
                    datos = datos.Trim 'obteniendo la línea correspondiente a las columnas
                    seccion = datos
                ElseIf datos.Trim = "</SERIES>" Then
                    Exit While
                Else
                    seccion = "<SERIES>"
                End If

                Select Case seccion

                    Case "<NUMEROSERIES>"
                        datos = archivolink.ReadLine()
                        ' A non-numeric count throws here, and the catch below ends reading with
                        ' this flag still False.
                        MaxSeries = datos
                        SeccionesCorrectas(0) = True

                    Case "<TITULOS>"
                        datos = archivolink.ReadLine()
                        datos = datos.Trim(" "c)
                        datos = datos.Trim(ControlChars.Tab) 'caracter tap
                        Dim palabras() As String
                        palabras = Split(datos, """", , CompareMethod.Binary)
                        ' Splitting on the double quote leaves the names at the odd positions. For
                        ' "A" "B" "C" the split has 7 pieces, and 7 / 2 - 1.5 = 2, so titulos holds
                        ' indices 0 to 2.
                        ReDim titulos(CInt((palabras.Length / 2) - 1.5))
                        Dim cont As Double
                        For cont = 0 To ((palabras.Length / 2) - 1.5)
                            titulos(CInt(cont)) = palabras(2 * cont + 1)
                        Next
                        SeccionesCorrectas(1) = True
                    Case "<CONFIGTABLA>"
                        datos = archivolink.ReadLine()
                        numColumnasFecha = datos
                        ' If there are fewer titles than declared columns, the titles section is
                        ' marked wrong, and the file is rejected after reading.
                        If titulos.Length < numColumnasFecha Then
                            SeccionesCorrectas(1) = False
                        End If
                        ' Until here numColumnasFecha holds the CONFIGTABLA column count; from here
                        ' on it counts the leading columns that come before the series columns.
                        ' With CONFIGTABLA 15 and NUMEROSERIES 2 it becomes 13: titles 0 to 12 go
                        ' to CB_Acumulados and titles 13 and 14 go to the series column array
                        ' below. This relies on <NUMEROSERIES> and <TITULOS> appearing earlier in
                        ' the file.
                        numColumnasFecha = numColumnasFecha - MaxSeries
                        SeccionesCorrectas(2) = True
                    Case "<SERIES>" 'está dentro de la sección de la cuenca que contiene las aportaciones

                        ' Only the precipitation file (tipo 1) reads its data rows. The other
                        ' types stop at the <SERIES> header because only their titles are needed.
                        If tipo = 1 Then 'si se está analizando el archivo -link-q.dat, las primeras 13 columnas no contienen fechas

                            Dim aux As Integer
                            Dim longitud As Integer
                            Dim pos As Integer
                            Dim cont As Integer = 0
                            Dim rep As Integer
                            aux = 0
                            If hayseries = False Then
                                datos = archivolink.ReadLine()
                            End If
                            hayseries = True
                            ' Sixteen passes collapse runs of spaces to one, so each field
                            ' separator becomes exactly one tab.
                            For rep = 0 To 15
                                datos = datos.Replace("  ", " ")
                            Next
                            datos = datos.Replace(" ", vbTab)
                            longitud = datos.Length 'longitud de la primera fila

                            ' Finds the tab that ends the numColumnasFecha-th field and cuts everything
                            ' from there on. With numColumnasFecha 3, the row "1  10 2000 5.2 3.1"
                            ' becomes "1 10 2000", so only the leading label columns reach the
                            ' combos.
                            For aux = 0 To longitud - 1
                                If datos.IndexOf(vbTab, aux) <> -1 And cont < numColumnasFecha Then 'localiza dnd está el primer caracter tabulador. Parada para indicar que ha llegado al final del nombre de la serie
                                    pos = datos.IndexOf(vbTab, aux)                        'nos indica posición del primer tabulador presente en la fila del nombre de la serie
                                    cont = cont + 1
                                    aux = pos
                                End If
                            Next
                            Dim deTabAFinDeLinea As Integer
                            deTabAFinDeLinea = longitud - pos
                            datos = datos.Remove(pos, deTabAFinDeLinea)
                            datos = datos.Replace(vbTab, " ")
                            'Insertamos el nombre de las series SubCu en los ComboBox del formulario del RC
                            CB_FechIni.Items.Add(datos)
                            CB_FechFin.Items.Add(datos)

                        Else
                            SeccionesCorrectas(3) = True
                            Exit While
                        End If
                        SeccionesCorrectas(3) = True
                    Case Else

                End Select
            End While
        Catch ex As Exception
        End Try
        ' Any exception inside the loop ends reading silently. Sections not yet reached keep their
        ' flag False and are reported below.
        archivolink.Close()

        Dim i As Integer
        'Comprobamos que los archivos son correctos
        For i = 0 To 3
            ' Only the first missing section is reported. ArchIncorr is set and the column arrays
            ' keep their previous contents.
            If SeccionesCorrectas(i) = False Then
                Select Case tipo
                    Case 1
                        MsgBox(My.Resources.ErrorPrec)  'formateado del archivo -link-pp-q.dat es incorrecto
                    Case 2
                        MsgBox(My.Resources.ErrorETP)  'formateado del archivo de evapotranspiración es incorrecto
                    Case 3
                        MsgBox(My.Resources.ErrorTemp)
                End Select
                ArchIncorr = True
                Exit Sub
            End If
        Next

        'creamos un vector señalando las columnas que tengan información tanto de las aportaciones
        'como de las relativas a la presa. Guardará el icono de cada columna en el archivo link-pp-q.dat.
        'Esto nos va a permitir guardar los datos en el archivo Link-Q.dat
        Dim col As Integer
        Dim indice As Integer
        Select Case tipo
            Case 1
                ' The leading titles are offered as accumulation choices, and the MaxSeries titles
                ' after them are the series columns.
                For indice = 0 To numColumnasFecha - 1
                    CB_Acumulados.Items.Add(titulos(indice))
                Next
                ReDim ColumPrecip(MaxSeries - 1)
                col = 0
                For indice = numColumnasFecha To numColumnasFecha + MaxSeries - 1
                    ColumPrecip(col) = titulos(indice)
                    col = col + 1
                Next
            Case 2
                col = 0
                ReDim ColumETP(MaxSeries - 1)
                For indice = numColumnasFecha To numColumnasFecha + MaxSeries - 1
                    ColumETP(col) = titulos(indice)
                    col = col + 1
                Next
            Case 3
                col = 0
                ReDim ColumTemp(MaxSeries - 1)
                For indice = numColumnasFecha To numColumnasFecha + MaxSeries - 1
                    ColumTemp(col) = titulos(indice)
                    col = col + 1
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Reads a series file chosen once the project is open (Tools): as on opening, the
    ''' precipitation file (tipo 1) also fills the date and accumulation combos.
    ''' </summary>
    Friend Sub CargaArchivoSeries(ByVal ruta As String, ByVal tipo As Integer)
        ArchIncorr = False
        If tipo = 1 Then
            CB_FechIni.Items.Clear()
            CB_FechFin.Items.Clear()
            CB_Acumulados.Items.Clear()
        End If
        LecturaDetallada(ruta, tipo)
        If tipo = 1 Then
            GBfechas = Not ArchIncorr
            ActivarElementos()
            CargaFechas()
        End If
    End Sub

    Public Sub ActivarElementos()
        'Activa los elementos del menú principal tras crearse un nuevo proyecto o abrir uno existente.
        'Necesario porque los proyectos creados con versiones anteriores a la 1.053 no tienen la chechbox "aportacioenes acumuladas" creada y 
        'necesitamos saber si hay que activar o no todos los objetos del sub-form

        DG_Cuencas.Enabled = True
        ' GB_Fechas stays disabled unless date data were loaded, and BT_EscrArch refuses to write
        ' files while it is disabled.
        If GBfechas Then
            GB_Fechas.Enabled = True
        End If
        GroupBox2.Enabled = True
        GroupBox3.Enabled = True
        GB_resumenes.Enabled = True
        GroupBox4.Enabled = True
        GroupBox5.Enabled = True
        Label5.Enabled = True
        BT_GIS.Enabled = True
        ' With abierto set, closing the form saves the data and asks what to do with the .bak
        ' copies.
        abierto = True
    End Sub
    Public Sub CargaFechas()
        'Carga en el formAporRemen los Comobox con las fechas iniciales previamente cargadas en la base de datos
        'Los valores asociados en la BDA a estos ComboBox (nº de comando por estar oculto el ComboBox) son los utilizados para guardar los nº de fechas
        Dim dtFechas As DataTable
        Dim indiceFechaIni As Integer
        Dim indiceFechaFin As Integer
        Dim indiceAcumulacion As Integer
        mcBDA.AbrirBDA()

        dtFechas = mcBDA.dtConsultaBD("SELECT APO_FECHA.* FROM APO_FECHA;", False)

        mcBDA.CerrarBDA()

        ' Only the last row's values are kept. With no rows, all three indices stay 0.
        For Each row As DataRow In dtFechas.Rows

            indiceFechaIni = row.Item("FECHA_INI")
            indiceFechaFin = row.Item("FECHA_FIN")
            indiceAcumulacion = row.Item("ACUMULACION")
        Next
        ' The stored values are combo indices. If the series files now have fewer rows, a
        ' selection throws and the message is shown. Selections made before the failing one remain
        ' in place.
        Try

            CB_FechIni.SelectedIndex = indiceFechaIni
            CB_FechFin.SelectedIndex = indiceFechaFin
            CB_Acumulados.SelectedIndex = indiceAcumulacion
        Catch ex As Exception
            MsgBox(My.Resources.FechasModificadas, MsgBoxStyle.Information, My.Resources.atencion) 'las fechas se deben de haber modificado
        End Try
    End Sub
    Public Sub LimpiaVariables()
        ColumETP = Nothing
        ColumPrecip = Nothing
        ColumTemp = Nothing
    End Sub
    Public Sub LimpiarTodo()
        'En esta funciónn se limpian todos los objetos del formulario principal
        OpcionesToolStripMenuItem.Visible = False
        CargarParámetrosToolStripMenuItem.Enabled = False
        ExportarResultadosABDToolStripMenuItem.Enabled = False

        DG_Cuencas.Enabled = False

        ' The Try also covers Dt_NomCuencas being Nothing when no project has been loaded yet.
        Try
            Dt_NomCuencas.Rows.Clear()
            DG_Cuencas.Refresh()
        Catch ex As Exception

        End Try
        GB_Fechas.Enabled = False
        CB_FechIni.SelectedIndex = -1
        CB_FechFin.SelectedIndex = -1
        CB_Acumulados.SelectedIndex = -1

        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        GB_resumenes.Enabled = False
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        Label5.Enabled = False
        BT_GIS.Enabled = False

        LB_Result.Visible = False
        CB_Resultados.Visible = False
        ' With abierto False, closing the form skips the save and restore steps.
        abierto = False
        EsNuevo = False
        Me.Text = "EvalHid"
        mcBDA2 = Nothing
        openModelo = False
    End Sub

    Private Sub Form1_UnLoad(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.FormClosing
        'Si se cierra la aplicación procedemos a guardar las últimas modificaciones
        'Si se aceptan los cambios se eliminan las copias .bak de la base de datos y del archivo de capas. Si no se aceptan,
        'se restauran la base de datos y el archivo de capas a partir de sus copias .bak
        Dim index As Integer
        If abierto Then 'Solo se realizará si hay algún archivo abierto. Se ha abierto alguno.

            index = 0
            Try
                ' Falls back to row 0 when no cell is selected.
                index = Me.DG_Cuencas.SelectedCells(0).RowIndex
            Catch ex As Exception

            End Try

            GuardaCuencas()
            GuardaFechas()
            DG_Cuencas.Rows(index).Selected = True
            If DG_Cuencas.Rows(index).IsNewRow = False Then
                DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
            End If

            'Si hay un formGIS abierto de un proyecto sin modificaciones posteriores al 26-06-2012
            'habría que cerrarlo y almacenar su estado en el radiofile
            Try
                For Each frm As Form In System.Windows.Forms.Application.OpenForms
                    If UCase(frm.Name) = UCase("FormGIS") Then
                        ' The map layers are saved before the .bak copies are deleted or restored,
                        ' so the choice below applies to them too.
                        FormGIS.guardaCapas()
                    End If
                Next
            Catch ex As Exception

            End Try

            ' A project created in this session is not asked about, and its .bak files are left as
            ' they are.
            If EsNuevo = False Then
                Dim respuesta As MsgBoxResult
                respuesta = MsgBox(My.Resources.GuardarCerrar, MsgBoxStyle.YesNoCancel, My.Resources.atencion)
                If respuesta = MsgBoxResult.Yes Then
                    Try
                        ' Yes keeps the current database and layers file by deleting their
                        ' backups.
                        System.IO.File.Delete(rutaBD & ".bak")
                        System.IO.File.Delete(rutadirectorio & "\Shapes_" & System.IO.Path.GetFileNameWithoutExtension(rutaBD) & ".xml.bak")
                    Catch ex As Exception
                        'por si acaso no está instanciado "rutadirectorio"
                    End Try
                ElseIf respuesta = MsgBoxResult.Cancel Then
                    ' Cancel keeps the form open. The saves above have already run.
                    e.Cancel = True 'no cerramos la aplicación
                Else
                    Try
                        ' No restores the database and layers file from their .bak copies. All
                        ' steps share one Try, so a failure stops the remaining ones.
                        System.IO.File.Delete(rutaBD)
                        System.IO.File.Copy((rutaBD & ".bak"), rutaBD)
                        System.IO.File.Delete(rutaBD & ".bak")
                        System.IO.File.Delete(rutadirectorio & "\Shapes_" & System.IO.Path.GetFileNameWithoutExtension(rutaBD) & ".xml")
                        System.IO.File.Copy(rutadirectorio & "\Shapes_" & System.IO.Path.GetFileNameWithoutExtension(rutaBD) & ".xml.bak", rutadirectorio & "\Shapes_" & System.IO.Path.GetFileNameWithoutExtension(rutaBD) & ".xml")
                        System.IO.File.Delete(rutadirectorio & "\Shapes_" & System.IO.Path.GetFileNameWithoutExtension(rutaBD) & ".xml.bak")
                    Catch ex As Exception
                        'por si acaso no está instanciado "rutadirectorio"
                    End Try
                End If

            End If

        End If

    End Sub
    Private Sub BT_Cuencas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cuencas.Click
        Dim i As Integer

        IndCuenca = 0
        Try
            IndCuenca = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        ' An index past the table's last row falls back to the first basin.
        If IndCuenca > Dt_NomCuencas.Rows.Count - 1 Then
            IndCuenca = 0
        End If
        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente

        If Dt_NomCuencas.Rows.Count = 0 Then
            MsgBox(My.Resources.NoCuencas, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If

        For i = 0 To DG_Cuencas.Rows.Count - 1
            DG_Cuencas.Rows(i).Selected = False
        Next i

        DG_Cuencas.Rows(IndCuenca).Selected = True

        Try
            ' Any open InfoCuencas is closed first, because ShowDialog cannot open a form that is
            ' already visible.
            For Each frm As Form In System.Windows.Forms.Application.OpenForms
                If UCase(frm.Name) = UCase("InfoCuencas") Then
                    InfoCuencas.Close()
                End If
            Next
        Catch ex As Exception

        End Try

        Try
            InfoCuencas.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BT_GIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_GIS.Click
        Dim index As Integer

        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        GuardaFechas()

        ' The map form is handed the current basin, aquifer and discharge tables before it is
        ' shown.
        FormGIS.Dame_DT = Dt_NomCuencas
        FormGIS.Dame_DT_acuif = Dt_Acuiferos
        FormGIS.Dame_DT_desag = Dt_DesAgues
        ' Only the first call uses Show. Later calls make the existing form visible again and
        ' restore it from minimized.
        If primero Then
            FormGIS.Show()
            primero = False
        Else
            FormGIS.Visible = True
            FormGIS.WindowState = FormWindowState.Normal
        End If

        ' Here and in the other buttons the new row (that of an empty project) is not made the
        ' current row: Mono's grid would add blank rows to Dt_NomCuencas.
        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If
    End Sub
    Private Sub BT_PuntDes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_PuntDes.Click
        Dim index As Integer

        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        GuardaFechas()
        'Guardamos antes por si el usuario no cierra el form PT_Desag con la cruz

        CerrarInfoCuencas()
        If InfoCuencas.hayError Then
            ' The flag is cleared so the next click is not blocked by the same error.
            InfoCuencas.hayError = False
            Exit Sub
        End If
        PT_Desag.Show()


        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If
    End Sub
    Private Sub BT_Acuif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Acuif.Click
        Dim index As Integer

        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        GuardaFechas() 'Guardamos la opción de apo. acumuladas

        CerrarInfoCuencas()
        If InfoCuencas.hayError Then
            InfoCuencas.hayError = False
            Exit Sub
        End If

        Acuiferos.Show()

        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If
    End Sub
    Private Sub BT_Modelos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Modelos.Click
        Dim index As Integer

        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        GuardaFechas() 'Guardamos la opción de apo. acumuladas

        Me.CerrarInfoCuencas()
        If InfoCuencas.hayError Then
            InfoCuencas.hayError = False
            Exit Sub
        End If
        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If

        Modelos.ShowDialog()
    End Sub

    Private Sub BT_Parametros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Parametros.Click
        Dim index As Integer

        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        GuardaFechas() 'Guardamos la opción de apo. acumuladas

        Me.CerrarInfoCuencas()
        If InfoCuencas.hayError Then
            InfoCuencas.hayError = False
            Exit Sub
        End If

        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If


        Parametros.ShowDialog()

    End Sub
    Private Sub BT_ResumenSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ResumenSub.Click
        'Se carga el form del ResumenSub que contiene los resumenes estadísticos de las series de aportaciones y/o precipitacioneTemperatura
        Dim index As Integer

        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente

        Me.CerrarInfoCuencas()
        If InfoCuencas.hayError Then
            InfoCuencas.hayError = False
            Exit Sub
        End If

        If Dt_NomCuencas.Rows.Count = 0 Then
            MsgBox(My.Resources.NoCuencas, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If

        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If

        ResumenSub.ShowDialog()
        ' Disposing lets the next ShowDialog build a fresh ResumenSub through its default
        ' instance.
        ResumenSub.Dispose()

        'Comprobamos si hay cambios en las series de aportaciones
        CreaDataTables()
        Me.FormateoDataGrids()
        'Los rowsmodificated están guardados en el datatable de cada serie de aportaciones
        'La información se irá almacenando cada vez que se cambie de cuenca
        'Esa información se recuperará de los DataTables previa a la creación del DT_CuencasDA

        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If
    End Sub
    Private Sub BT_ResumModelos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_ResumParam.Click
        'Permite cargar en una tabla nueva los resultados más importantes de cada modelo
        Dim index As Integer
        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        Me.CerrarInfoCuencas()
        If InfoCuencas.hayError Then
            InfoCuencas.hayError = False
            Exit Sub
        End If


        If Dt_NomCuencas.Rows.Count = 0 Then
            MsgBox(My.Resources.NoCuencas, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If

        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If
        ResumenParam.ShowDialog()

    End Sub
    Private Sub BT_EscrArch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_EscrArch.Click
        Dim index As Integer
        Dim textoOriginal As String
        Me.CerrarInfoCuencas()

        If InfoCuencas.hayError Then
            InfoCuencas.hayError = False
            Exit Sub
        End If

        ' The button shows a busy text and is disabled while files are written. Each early exit
        ' below restores both.
        textoOriginal = BT_EscrArch.Text
        BT_EscrArch.Text = My.Resources.EnProceso
        BT_EscrArch.Enabled = False
        index = 0
        Try
            index = Me.DG_Cuencas.SelectedCells(0).RowIndex
        Catch ex As Exception

        End Try

        GuardaCuencas() 'Guardamos los datos de las cuencas en el DataTable correspondiente
        DG_Cuencas.Rows(index).Selected = True
        If DG_Cuencas.Rows(index).IsNewRow = False Then
            DG_Cuencas.CurrentCell = DG_Cuencas.Rows(index).Cells("NomElem")
        End If

        'Chequeamos que hay introducidas fechas a los ComboBox
        If GB_Fechas.Enabled = False Then
            MsgBox(My.Resources.FaltanArchivos, MsgBoxStyle.OkOnly, My.Resources.atencion)
            BT_EscrArch.Text = textoOriginal
            BT_EscrArch.Enabled = True
            Exit Sub
        End If
        'Chequeamos que hay introducidas fechas en los Datagridview correspondientes a las muestras limnimétricas en el FormModelos
        'Se crean los archivos apo.dat y los temp.dat relativos a la cuenca actual

        'comprobamos todos los cuadros de diálogo
        CompruebaFechas()
        If FaltanDatos = True Then
            BT_EscrArch.Text = textoOriginal
            BT_EscrArch.Enabled = True
            Exit Sub
        Else
            GuardaFechas()
        End If

        CompruebaColumnas()
        If FaltanDatos = True Then
            BT_EscrArch.Text = textoOriginal
            BT_EscrArch.Enabled = True
            Exit Sub
        End If
        CompruebaPrecETP()
        If FaltanDatos = True Then
            BT_EscrArch.Text = textoOriginal
            BT_EscrArch.Enabled = True
            Exit Sub
        End If
        CompruebaTempNieve()
        If FaltanDatos = True Then
            BT_EscrArch.Text = textoOriginal
            BT_EscrArch.Enabled = True
            Exit Sub
        End If
        CompruebaModelosCuencas() 'comprobar si faltan archivos de etp y/o temp
        If EscribeModelo() = False Then
        Else
            Try
                ' The label file is copied from the program folder into the project folder,
                ' overwriting any earlier copy.
                System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & "\Apo_etiquetas.inp", rutadirectorio & "\Apo_etiquetas.inp", True)
            Catch ex As Exception
                MsgBox(My.Resources.NoArchNeces, MsgBoxStyle.OkOnly, My.Resources.atencion)
            End Try
        End If
        BT_EscrArch.Text = textoOriginal
        BT_EscrArch.Enabled = True

    End Sub
End Class
