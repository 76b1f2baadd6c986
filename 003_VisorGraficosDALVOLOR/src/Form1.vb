''' <summary>
''' Main window: the modules in the tabs of TB_Menus on the left, the chart on the right. It
''' reads the command line that EvalHid sends and loads the result file it names.
''' </summary>
Public Class Form1
    Private LectorDatos As GestorDeDatos.ControlDatosLib
    Private Resumenes As New Charter_Resumenes
    ''' <summary>
    ''' The raw command line, which keeps paths with spaces whole where split arguments would
    ''' break them. Read when the window loads.
    ''' </summary>
    Friend Comando As String = Command()

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarComando(Comando)
    End Sub

    ''' <summary>
    ''' Wires the chart and every module, then reads ARCHIVO and, when given, ARCHIVO2 from the
    ''' command text &lt;egraf&gt;&lt;CODIGOPROGRAMA&gt;..&lt;ARCHIVO&gt;..&lt;ARCHIVO2&gt;..&lt;/egraf&gt;.
    ''' All six modules are assigned before anything loads, since DeshabilitarModulos uses them.
    ''' </summary>
    Private Sub CargarComando(ByVal comando As String)
        LectorDatos = New GestorDeDatos.ControlDatosLib
        Grafico.AsignarDatos = LectorDatos
        Grafico.MiFormulario = Me
        Grafico.SplitCollap = False
        Grafico.SplitWidth = SplitContainer1.SplitterDistance
        Grafico.BarraSuperior = 0
        Grafico.PermitirZoom = True
        Add.AsignarGrafico = Grafico
        Add.AsignarDatos = LectorDatos
        Analisis.AsignarGrafico = Grafico
        Analisis.AsignarDatos = LectorDatos
        Edicion.AsignarGrafico = Grafico
        Opciones.AsignarGrafico = Grafico
        Observados.AsignarGrafico = Grafico
        Observados.AsignarDatos = LectorDatos
        Grafico.AsignarResumenes = Resumenes

        Dim Comandos As New GestorDeDatos.LectorXML
        Dim Arch1 As String = "", Arch2 As String = ""
        If Comandos.Lee(comando) Then
            Arch1 = Comandos.DameValor("ARCHIVO")
            Arch2 = Comandos.DameValor("ARCHIVO2")
            ' A caller from a basin model names it and its scenario for the export and GD buttons.
            Analisis.FromSIMGES = Comandos.DameValor("MODELO") = "SIMGES"
            Analisis.FromGESCAL = Comandos.DameValor("MODELO") = "GESCAL"
            If Comandos.DameValor("RUTAESCENARIO") <> "False" Then LectorDatos.rutaEscenario = Comandos.DameValor("RUTAESCENARIO")
            If Comandos.DameValor("RUTABDAQT") <> "False" Then LectorDatos.rutaBDAQT = Comandos.DameValor("RUTABDAQT")
            If IsNumeric(Comandos.DameValor("CODESCENARIO")) Then LectorDatos.CodEscenario = Comandos.DameValor("CODESCENARIO")
            ' It may also name an element to chart at once: its type, and its code or -1 to find it by name.
            If IsNumeric(Comandos.DameValor("TIPOELEMENTO")) And IsNumeric(Comandos.DameValor("CODELEMENTO")) Then Add.FromAquatool(Comandos.DameValor("TIPOELEMENTO"), Comandos.DameValor("NOMBREELEMENTO"), Comandos.DameValor("CODELEMENTO"), Comandos.DameValor("MODELO")) = True
        End If
        If Arch1 = "" Or Arch1 = "False" Then
            Grafico.DeshabilitarModulos()
            Exit Sub
        End If
        LectorDatos.RutaArchivResult(0) = Arch1
        If LectorDatos.LecturaCorrecta = False Then
            Grafico.DeshabilitarModulos()
            Exit Sub
        End If
        If Arch2 <> "" And Arch2 <> "False" Then
            LectorDatos.RutaArchivResult(1) = Arch2
            If LectorDatos.LecturaCorrecta = False Then
                MsgBox(My.Resources.ObserIncorr2, , My.Resources.Atencion)
                Grafico.DeshabilitarModulos()
                Exit Sub
            End If
        End If
        Grafico.Arch1 = Arch1
        Grafico.Arch2 = Arch2
        Grafico.LimpiarGrafico()
        Grafico.AjustarDisenyo(LectorDatos.TipoSerie)
        Text = "Graficos AquaTool -- " & LectorDatos.DameTituloVentana

        Edicion.Charter_Edicion_Load()
        Add.Charter_Add_Load()
        Observados.Charter_Observados_Load()
        Opciones.Charter_Opciones_Load()
        Analisis.Charter_Analisis_Load()
    End Sub
End Class
