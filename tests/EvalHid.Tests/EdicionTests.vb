''' <summary>
''' The editing jobs on a project made from the default database, opened in Form1's default
''' instance as the program opens it, so the forms reach it through Form1.mcBDA.
''' </summary>
Public Class EdicionTests
    Implements IDisposable

    ''' <summary>
    ''' Each test runs in a new instance of the class, so every test gets its own random temporary
    ''' folder. Dispose deletes it recursively along with the copied database.
    ''' </summary>
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly f As Form1
    ''' <summary>
    ''' Tests compare dialogos.Textos with the message texts they expect, and some set
    ''' dialogos.Archivo before clicking a button that picks a file.
    ''' </summary>
    Private ReadOnly dialogos As New Dialogos()

    ''' <summary>
    ''' Copies the default EvalHid.mdb from the startup folder, so every test edits its own copy.
    ''' Form1 is shown and rutaBD is set before AbrirProyecto, which opens the project from that
    ''' path.
    ''' </summary>
    Sub New()
        Directory.CreateDirectory(carpeta)
        Dim ruta As String = Path.Combine(carpeta, "Proyecto.mdb")
        File.Copy(Path.Combine(Application.StartupPath, "EvalHid.mdb"), ruta)
        f = Global.EvalHid.My.MyProject.Forms.Form1
        f.Show()
        f.rutaBD = ruta
        f.AbrirProyecto()
    End Sub

    ''' <summary>
    ''' Disposing Form1's default instance means the next read of My.Forms.Form1 makes a new form,
    ''' so no test sees another test's project. The folder is deleted last, after the form and the
    ''' dialogs have been disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        f.abierto = False
        f.Close()
        f.Dispose()
        dialogos.Dispose()
        Directory.Delete(carpeta, True)
    End Sub

    ''' <summary>
    ''' Runs the query through the open project's mcBDA, so it reads what the forms have written to
    ''' this test's copy.
    ''' </summary>
    Private Function Consulta(ByVal sql As String) As DataTable
        Return f.mcBDA.dtConsultaBD(sql, False)
    End Function

    ''' <summary>Answers FormEscenario with the given index, or cancels it when it is -1.</summary>
    Private Function EligeEscenario(ByVal indice As Integer) As Timer
        ' ShowDialog blocks the test thread but keeps pumping messages, and a WinForms Timer ticks
        ' on that same loop. Every 50 ms this handler answers whichever FormEscenario is modal.
        ' The timer keeps running until the caller disposes it, which is why it is returned into a
        ' Using block.
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   ' ToList takes a snapshot, because clicking Aceptar or Cancelar
                                   ' closes the form and changes Application.OpenForms during the
                                   ' loop.
                                   For Each fe As FormEscenario In Application.OpenForms.OfType(Of FormEscenario).ToList()
                                       ' Non-modal instances are left alone, so only a dialog that
                                       ' is actually waiting for an answer gets one.
                                       If fe.Modal Then
                                           fe.CB_Escenario.SelectedIndex = indice
                                           If indice = -1 Then fe.BT_Cancelar.PerformClick() Else fe.BT_Aceptar.PerformClick()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Return reloj
    End Function

    <Fact>
    Sub LaTablaDeSubcuencasAnyadeRenombraYBorra()
        ' The repeated name "A" is stored as "A_(2)", so names stay unique while all three
        ' sub-basins are still added.
        AnyadirSubcuencas(f, "A", "B", "A")
        Assert.Equal({"A", "B", "A_(2)"}, f.Dt_NomCuencas.Rows.Cast(Of DataRow).Select(Function(r) r("NomElem").ToString))
        Assert.Equal(3, Consulta("SELECT * FROM APO_CUENCAS").Rows.Count)
        ' Renames B to C only in the table; GuardaCuencas writes the change to the database before
        ' the first row is deleted.
        f.Dt_NomCuencas.Rows(1)("NomElem") = "C"
        f.GuardaCuencas()
        Suprime(f.DG_Cuencas, 0)
        Assert.Equal({"C", "A_(2)"}, Consulta("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        ' Deleting A leaves codes 2 and 3: the remaining sub-basins are not renumbered.
        Assert.Equal({2, 3}, Consulta("SELECT CODIGO_CUENCA FROM APO_CUENCAS ORDER BY CODIGO_CUENCA").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
    End Sub

    <Fact>
    Sub SubcuencasSinNingunaAvisaDeQueNoHay()
        f.DG_Cuencas.ClearSelection()
        ' With no sub-basins at all, the click must show exactly one message, NoCuencas.
        f.BT_Cuencas.PerformClick()
        Assert.Equal({Global.EvalHid.My.Resources.NoCuencas}, dialogos.Textos)
    End Sub

    <Fact>
    Sub InfoCuencasGuardaLaSubcuencaConSuModelo()
        AnyadirSubcuencas(f, "A", "B")
        ' Index 1 is the second sub-basin, B, whose row has CODIGO_CUENCA 2 (queried below).
        f.IndCuenca = 1
        Using ic As New InfoCuencas
            ic.Show()
            ic.TB_Superficie.Text = "12.5"
            ic.CB_Parciales.SelectedIndex = 1
            ic.CB_Model.SelectedIndex = 2
            ic.CB_Nieve.SelectedIndex = 1
            ' Nothing is asserted until the form is closed, so closing InfoCuencas is what saves
            ' its fields.
            ic.Close()
        End Using
        Dim b As DataRow = Consulta("SELECT * FROM APO_CUENCAS WHERE CODIGO_CUENCA = 2").Rows(0)
        Assert.Equal(12.5, CDbl(b("SUPERFICIE_CUENCA")))
        ' Combo indexes map to stored codes: partial results 1 stays 1, snow 1 stays 1, and model
        ' index 2 is stored as type 3.
        Assert.Equal({1, 3, 1}, {CInt(b("RES_PARCIALES")), CInt(b("TIPO_MODELO_CUENCA")), CInt(b("TIPO_MODELO_NIEVE"))})
        ' Choosing model type 3 creates its rows for this sub-basin: 10 parameters and 4 state
        ' variables.
        Assert.Equal(10, Consulta("SELECT * FROM APO_PARAMETROS WHERE CODIGO_CUENCA = 2").Rows.Count)
        Assert.Equal(4, Consulta("SELECT * FROM APO_VAR_ESTADO WHERE CODIGO_CUENCA = 2").Rows.Count)
    End Sub

    <Fact>
    Sub ModelosAsignaElModeloConSusValoresPorDefecto()
        AnyadirSubcuencas(f, "A", "B", "C")
        Using m As New Modelos
            m.Show()
            m.CB_NomModel2.SelectedIndex = 0
            m.LB_Cuencas_Sin.SetSelected(0, True)
            m.LB_Cuencas_Sin.SetSelected(1, True)
            ' Moves the first two sub-basins, A and B, into the list of those with the model, and
            ' leaves C in the other list.
            m.BT_Right.PerformClick()
            Assert.Equal({"A", "B"}, m.LB_Cuencas_Con.Items.Cast(Of String))
            Assert.Equal({"C"}, m.LB_Cuencas_Sin.Items.Cast(Of String))
        End Using
        ' Sub-basin 2 (B) receives the model's defaults in parameter order: 150, 0.3, 100 and
        ' 0.05.
        Assert.Equal({150.0, 0.3, 100.0, 0.05}, Consulta("SELECT VALOR_PARAMETRO FROM APO_PARAMETROS WHERE CODIGO_CUENCA = 2 AND TIPO_MODELO = 0 ORDER BY CODIGO_PARAMETRO").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))))
        Assert.Equal(2, Consulta("SELECT * FROM APO_VAR_ESTADO WHERE CODIGO_CUENCA = 2").Rows.Count)
        ' Model index 0 is stored as TIPO_MODELO_CUENCA 1 for both moved sub-basins, codes 1 and
        ' 2.
        Assert.Equal({1, 1}, Consulta("SELECT TIPO_MODELO_CUENCA FROM APO_CUENCAS WHERE CODIGO_CUENCA < 3").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
    End Sub

    <Fact>
    Sub LasRejillasDeParametrosMuestranSusValoresDesdeLaPrimeraVistaYRechazanUnoErroneo()
        AnyadirSubcuencas(f, "A")
        Using m As New Modelos
            m.AsignarModParamVD("A", 1, 0)
        End Using
        f.IndCuenca = 0
        Using ic As New InfoCuencas
            ic.Show()
            ' Focus starts outside the grids, so the tab switch below is the grids' first display;
            ' their four headers must already be set then.
            ic.TB_Superficie.Focus()
            ic.TC_Cuencas.SelectedTab = ic.TB_Param
            For Each rejilla As DataGridView In {ic.DG_Param, ic.DG_VE}
                Assert.Equal({Global.EvalHid.My.Resources.HeaderNom, Global.EvalHid.My.Resources.HeaderValor, Global.EvalHid.My.Resources.HeaderUnid, Global.EvalHid.My.Resources.HeaderDescrip}, rejilla.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText))
            Next
            ic.DG_Param.CurrentCell = ic.DG_Param.Rows(0).Cells("VALOR_PARAMETRO")
            ic.DG_Param.BeginEdit(True)
            ' "abc" is not a number. Ending the edit must show ValorErroneo once, leave edit mode
            ' and keep the earlier 150.
            ic.DG_Param.EditingControl.Text = "abc"
            ic.DG_Param.EndEdit()
            Assert.Equal({Global.EvalHid.My.Resources.ValorErroneo}, dialogos.Textos)
            Assert.False(ic.DG_Param.IsCurrentCellInEditMode)
            Assert.Equal(150.0, CDbl(ic.DG_Param.Rows(0).Cells("VALOR_PARAMETRO").Value))
            ic.Close()
        End Using
    End Sub

    <Fact>
    Sub ParametrosCopiaSusValoresPorDefecto()
        AnyadirSubcuencas(f, "A")
        Using m As New Modelos
            m.AsignarModParamVD("A", 1, 0)
        End Using
        Using p As New Parametros
            p.Show()
            ' 222 replaces parameter 101's default in the grid only; BT_Asignar then copies it to
            ' A's APO_PARAMETROS value.
            p.DG_Param.Rows(0).Cells("VALORES_DEFECTO").Value = 222
            p.LB_CuenModel.SetSelected(0, True)
            p.BT_Asignar.PerformClick()
            ' An edit kept when the model is changed with the keyboard, which raises no Click.
            p.DG_Param.Rows(0).Cells("VALORES_DEFECTO").Value = 333
            p.CB_NomModelo.SelectedIndex = 1
            p.Close()
        End Using
        ' 333 reaches APO_DEF_PARAMETROS for model type 0 even though no Click was raised.
        Assert.Equal(333, CDbl(Consulta("SELECT VALORES_DEFECTO FROM APO_DEF_PARAMETROS WHERE CODIGO_PARAMETRO = 101 AND TIPO_MODELO = 0").Rows(0)(0)))
        Assert.Equal(222, CDbl(Consulta("SELECT VALOR_PARAMETRO FROM APO_PARAMETROS WHERE CODIGO_PARAMETRO = 101").Rows(0)(0)))
    End Sub

    <Fact>
    Sub LosDecimalesSeGuardanConComaDecimal()
        AnyadirSubcuencas(f, "A")
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under es-ES the decimal separator is a comma. The original culture is restored in
        ' Finally, so a failed assertion does not leave later tests with the wrong culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Using m As New Modelos
                m.AsignarModParamVD("A", 1, 0)
            End Using
            Using p As New Parametros
                p.Show()
                p.DG_Param.Rows(1).Cells("VALORES_DEFECTO").Value = 0.5
                p.LB_CuenModel.SetSelected(0, True)
                p.BT_Asignar.PerformClick()
                p.Close()
            End Using
            f.IndCuenca = 0
            Using ic As New InfoCuencas
                ic.Show()
                ' "12,5" is typed the way a Spanish user would, and it must come back as 12.5.
                ic.TB_Superficie.Text = "12,5"
                ic.Close()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        Assert.Empty(dialogos.Textos)
        ' Read back in the invariant format, row 1 holds 0.5: the value set under the comma
        ' culture is stored as the number, not as the text "0,5".
        Assert.Equal({"150", "0.5", "100", "0.05"}, Consulta("SELECT VALOR_PARAMETRO FROM APO_PARAMETROS ORDER BY CODIGO_PARAMETRO").Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0), Globalization.CultureInfo.InvariantCulture)))
        Assert.Equal(12.5, CDbl(Consulta("SELECT SUPERFICIE_CUENCA FROM APO_CUENCAS").Rows(0)(0)))
    End Sub

    <Fact>
    Sub UnAcuiferoYUnDesagueSeAnyadenEnlazadosYSeBorran()
        AnyadirSubcuencas(f, "A")
        ' A basin-model database with two scenarios and type 20 elements in the second.
        Dim modelo As String = Path.Combine(carpeta, "Modelo.mdb")
        CreaModeloAQT(modelo, "INSERT INTO Escenario VALUES (1, 'Base', '', ''), (2, 'Futuro', '', '')",
                      "INSERT INTO TAuxEscElem VALUES (1, 10, 'Rio Base', 20, 0, 0), (2, 20, 'Rio Alto', 20, 0, 0), (2, 21, 'Acuifero Sur', 20, 0, 0)")
        ' Index 1 is the scenario 'Futuro', code 2, so only its elements, codes 20 and 21, are
        ' listed.
        Using a As New Acuiferos, reloj As Timer = EligeEscenario(1)
            a.Show()
            a.CargaBD_Aquatool(modelo)
            Assert.Equal({"Rio Alto", "Acuifero Sur"}, a.LB_Acuif.Items.Cast(Of String))
            a.LB_Acuif.SetSelected(1, True)
            a.BT_Left.PerformClick()
            Dim acuifero As DataRow = Consulta("SELECT Nombre_acuifero, COD_AQUATOOL FROM APO_ACUIFEROS").Rows(0)
            ' The aquifer keeps its element code from the model, 21, as COD_AQUATOOL.
            Assert.Equal({"Acuifero Sur", "21"}, {acuifero(0).ToString, acuifero(1).ToString})
            ' A name emptied in the grid comes back when the aquifers are saved.
            f.Dt_Acuiferos.Rows(0)("Nombre_acuifero") = DBNull.Value
            a.GuardaAcuiferos()
            Assert.Equal("Acuifero Sur", Consulta("SELECT Nombre_acuifero FROM APO_ACUIFEROS").Rows(0)(0).ToString)
            ' Links the sub-basin to aquifer 1, so deleting that aquifer must reset the link to 0.
            f.mcBDA.InserSQL("UPDATE APO_CUENCAS SET COD_ACUIF_DESAGUE = 1")
            Suprime(a.DG_Acuiferos, 0)
        End Using
        Assert.Equal(0, Consulta("SELECT * FROM APO_ACUIFEROS").Rows.Count)
        Assert.Equal(0, CInt(Consulta("SELECT COD_ACUIF_DESAGUE FROM APO_CUENCAS").Rows(0)(0)))
        Dim fila10 As DataRow = Consulta("SELECT RUTA, EXTRA FROM APO_ARCHIVOS_SIMULACION WHERE CodArchivo = 10").Rows(0)
        ' The model's path and the chosen scenario's code, 2, are stored in file row 10.
        Assert.Equal({modelo, "2"}, {fila10(0).ToString, fila10(1).ToString})

        Using d As New PT_Desag
            d.Show()
            ' No timer answers FormEscenario here, yet the list holds scenario 2's elements, as
            ' saved by Acuiferos.
            Assert.Equal({"Rio Alto", "Acuifero Sur"}, d.LB_Desagues.Items.Cast(Of String))
            d.LB_Desagues.SetSelected(0, True)
            d.BT_Left.PerformClick()
            ' Rio Alto keeps its element code, 20, as COD_AQUATOOL.
            Assert.Equal("20", Consulta("SELECT COD_AQUATOOL FROM APO_PUNTOS_DESAGUE WHERE Nombre_puntos_desague = 'Rio Alto'").Rows(0)(0).ToString)
            f.mcBDA.InserSQL("UPDATE APO_CUENCAS SET COD_DESAGUE_SUP = 1")
            Suprime(d.DG_Desagues, 0)
        End Using
        Assert.Equal(0, Consulta("SELECT * FROM APO_PUNTOS_DESAGUE").Rows.Count)
        ' As with the aquifer, deleting the linked drainage point resets COD_DESAGUE_SUP to 0.
        Assert.Equal(0, CInt(Consulta("SELECT COD_DESAGUE_SUP FROM APO_CUENCAS").Rows(0)(0)))
    End Sub

    <Fact>
    Sub UnModeloCuyoEscenarioSeCancelaPuedeElegirseOtraVez()
        dialogos.Archivo = Path.Combine(carpeta, "Modelo.mdb")
        CreaModeloAQT(dialogos.Archivo, "INSERT INTO Escenario VALUES (1, 'Base', '', ''), (2, 'Futuro', '', '')")
        ' The timer cancels the scenario, so mcBDA2 must stay Nothing and BT_SelecModel must stay
        ' enabled in both forms, letting the user choose a model again.
        Using d As New PT_Desag, reloj As Timer = EligeEscenario(-1)
            d.Show()
            d.BT_SelecModel.PerformClick()
        End Using
        Assert.Null(f.mcBDA2)
        Using a As New Acuiferos, reloj As Timer = EligeEscenario(-1)
            a.Show()
            Assert.True(a.BT_SelecModel.Enabled)
            a.BT_SelecModel.PerformClick()
        End Using
        Assert.Null(f.mcBDA2)
        Using d As New PT_Desag
            d.Show()
            Assert.True(d.BT_SelecModel.Enabled)
        End Using
    End Sub

    <Fact>
    Sub PegarUnaTablaDeHojaDeCalculoNoDejaRetornosEnLasCeldas()
        Dim tabla As New DataTable
        tabla.Columns.Add("Codigo")
        tabla.Columns.Add("Nombre")
        tabla.Columns.Add("Valor")
        Dim rejilla As New DataGridView
        Using ventana As New Form
            ventana.Controls.Add(rejilla)
            rejilla.DataSource = tabla
            ventana.Show()
            ' Spreadsheet text uses a tab between cells and CRLF after each row, including the
            ' last one.
            Clipboard.SetText("A" & vbTab & "1" & vbCrLf & "B" & vbTab & "2" & vbCrLf)
            Call New FuncionesEspeciales().PegarTablaDePortapapeles(rejilla, tabla)
        End Using
        ' The values land in columns 1 and 2 (Nombre and Valor). Exactly two rows exist, with no
        ' trailing empty row, and no carriage return is left in any cell.
        Assert.Equal({"A", "1", "B", "2"}, tabla.Rows.Cast(Of DataRow).SelectMany(Function(r) {r(1).ToString, r(2).ToString}))
    End Sub

    <Fact>
    Sub SuprimirElUltimoDesagueConLaCeldaActualEnElLoBorra()
        f.mcBDA.InserSQL("INSERT INTO APO_PUNTOS_DESAGUE (Cod_puntos_desague, Nombre_puntos_desague) VALUES (1, 'A'), (2, 'B')")
        f.Dt_DesAgues = Consulta("SELECT * FROM APO_PUNTOS_DESAGUE")
        Using d As New PT_Desag
            d.Show()
            ' The current cell sits on the last row, the one being deleted.
            d.DG_Desagues.CurrentCell = d.DG_Desagues.Rows(1).Cells("Nombre_puntos_desague")
            Suprime(d.DG_Desagues, 1)
            d.Close()
        End Using
        Assert.Equal("A", Consulta("SELECT Nombre_puntos_desague FROM APO_PUNTOS_DESAGUE").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    <Fact>
    Sub FormEscenarioDevuelveElEscenarioElegidoONingunoSiSeCancela()
        Using fe As New FormEscenario
            fe.CB_Escenario.Items.AddRange({"Base", "Futuro"})
            Using reloj As Timer = EligeEscenario(1)
                ' ShowDialog blocks here until the timer picks index 1 and clicks Aceptar.
                fe.ShowDialog()
            End Using
            Assert.False(fe.NoEscenario)
            Assert.Equal(1, fe.IndEscenario)
            Using reloj As Timer = EligeEscenario(-1)
                ' The same form is shown again; cancelling sets NoEscenario.
                fe.ShowDialog()
            End Using
            Assert.True(fe.NoEscenario)
        End Using
    End Sub

    <Fact>
    Sub ResumenSubResumeLaSerieDeCadaSubcuenca()
        ' The file holds two series, E1 and E2, in four columns (month, year and the two series),
        ' with rows for October and November 1940.
        File.WriteAllText(Path.Combine(carpeta, "precip.txt"), "<NUMEROSERIES>" & vbCrLf & "2" & vbCrLf & "<TITULOS>" & vbCrLf & """Mes"" ""Anyo"" ""E1"" ""E2""" & vbCrLf & "<CONFIGTABLA>" & vbCrLf & "4" & vbCrLf & "<SERIES>" & vbCrLf & "10  1940  1.5  3" & vbCrLf & "11  1940  2.5  9" & vbCrLf)
        ' RUTA holds only the file name, and the file sits next to Proyecto.mdb in the test
        ' folder.
        f.mcBDA.InserSQL("UPDATE APO_ARCHIVOS_SIMULACION SET RUTA = 'precip.txt' WHERE CodArchivo = 3")
        AnyadirSubcuencas(f, "A")
        ' Column 2 is series E2, with values 3 and 9: mean 6, minimum 3, maximum 9, as the row
        ' below checks.
        f.mcBDA.InserSQL("UPDATE APO_CUENCAS SET COL_PRECIP = 2")
        Using r As New ResumenSub
            r.Show()
            Assert.Equal(1, r.DG_ResumenSub.Rows.Count)
            Assert.Equal({"A", Global.EvalHid.My.Resources.ColumPrecip, "E2", "6", "3", "9"}, r.DG_ResumenSub.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
        End Using
    End Sub

    <Fact>
    Sub UnArchivoDeSeriesRechazadoNoSeGuardaEnElProyecto()
        dialogos.Archivo = Path.Combine(carpeta, "mal.txt")
        ' One line with no section tags, which must be rejected.
        File.WriteAllText(dialogos.Archivo, "1940 10 12.5")
        Using t As New Tools
            t.Show()
            t.BT_Precip.PerformClick()
        End Using
        Assert.Equal({Global.EvalHid.My.Resources.ErrorPrec}, dialogos.Textos)
        ' After ErrorPrec, row 3 keeps its empty path, so the rejected file never becomes the
        ' project's precipitation series.
        Assert.Equal("", Consulta("SELECT RUTA FROM APO_ARCHIVOS_SIMULACION WHERE CodArchivo = 3").Rows(0)(0).ToString)
    End Sub

    <Fact>
    Sub UnaSubcuencaConModeloSinColumnaDeETPPideDatos()
        ' B has no model and no columns: it is not simulated, so it asks for nothing.
        AnyadirSubcuencas(f, "A", "B")
        ' A has a model plus precipitation and ETP columns, so no data is missing.
        f.mcBDA.InserSQL("UPDATE APO_CUENCAS SET TIPO_MODELO_CUENCA = 1, COL_PRECIP = 1, COL_EVAPO = 1 WHERE CODIGO_CUENCA = 1")
        f.CompruebaPrecETP()
        Assert.False(f.FaltanDatos)
        ' Dropping A's ETP column is enough to make FaltanDatos true.
        f.mcBDA.InserSQL("UPDATE APO_CUENCAS SET COL_EVAPO = 0 WHERE CODIGO_CUENCA = 1")
        f.CompruebaPrecETP()
        Assert.True(f.FaltanDatos)
    End Sub

    <Fact>
    Sub InfoCuencasGuardaLaSubcuencaElegidaAunqueLaTablaEsteEnOtroOrden()
        AnyadirSubcuencas(f, "A", "B")
        f.mcBDA.InserSQL("DELETE FROM APO_CUENCAS WHERE CODIGO_CUENCA = 1")
        ' Re-inserting sub-basin 1 stores it after sub-basin 2, so the table's physical order no
        ' longer matches the code order.
        f.mcBDA.InserSQL("INSERT INTO APO_CUENCAS(CODIGO_CUENCA, SUPERFICIE_CUENCA, COL_PRECIP, COL_EVAPO, COL_TEMP, RES_PARCIALES, AJ_PRECIP, AJ_ETP, AJ_TEMP, COD_DESAGUE_SUP, COD_ACUIF_DESAGUE, TIPO_MODELO_NIEVE, DESCRIPCION) VALUES (1, 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 0, '')")
        f.IndCuenca = 0
        Using ic As New InfoCuencas
            ic.Show()
            ic.TB_Superficie.Text = "7"
            ic.Close()
        End Using
        ' Index 0 is A, code 1: the 7 goes to code 1, not to the first stored row, code 2.
        Assert.Equal({7.0, 0.0}, Consulta("SELECT SUPERFICIE_CUENCA FROM APO_CUENCAS ORDER BY CODIGO_CUENCA").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))))
    End Sub

    <Fact>
    Sub ResumenParamMuestraLosValoresDeCadaSubcuencaYLasQueNoTienen()
        ' Sub-basin 1 is stored after the others. A and B use TEMEZ, C uses HBV and D uses GR2M;
        ' each value is its sub-basin's code, and C has no state variables, D no values at all.
        AnyadirSubcuencas(f, "A", "B", "C", "D")
        ' Code 1 is re-inserted last with model 1. Codes 3 and 4 get models 3 and 4, and code 2
        ' gets model 1. Parameter values equal the sub-basin code for codes below 4, and state
        ' variables exist only for codes below 3.
        For Each sql As String In {"DELETE FROM APO_CUENCAS WHERE CODIGO_CUENCA = 1",
                                   "INSERT INTO APO_CUENCAS(CODIGO_CUENCA, TIPO_MODELO_CUENCA) VALUES (1, 1)",
                                   "UPDATE APO_CUENCAS SET TIPO_MODELO_CUENCA = CODIGO_CUENCA WHERE CODIGO_CUENCA > 2",
                                   "UPDATE APO_CUENCAS SET TIPO_MODELO_CUENCA = 1 WHERE CODIGO_CUENCA = 2",
                                   "INSERT INTO APO_PARAMETROS SELECT CODIGO_CUENCA, CODIGO_PARAMETRO, CODIGO_CUENCA, 0 FROM APO_CUENCAS, APO_DEF_PARAMETROS WHERE TIPO_MODELO = 0 AND CODIGO_TIPO_MODELO = TIPO_MODELO_CUENCA AND CODIGO_CUENCA < 4",
                                   "INSERT INTO APO_VAR_ESTADO SELECT CODIGO_CUENCA, CODIGO_VARIABLE_ESTADO, CODIGO_CUENCA, 0 FROM APO_CUENCAS, APO_DEF_VAR_ESTADO WHERE TIPO_MODELO = 0 AND CODIGO_TIPO_MODELO = TIPO_MODELO_CUENCA AND CODIGO_CUENCA < 3"}
            f.mcBDA.InserSQL(sql)
        Next
        Using r As New ResumenParam
            r.Show()
            For Each caso As String() In {New String() {"0", "A:1", "B:2"}, New String() {"2", "C:3"}, New String() {"3", "D:"}}
                ' Combo index plus one is the model type: index 0 shows model 1 (A and B), 2 shows
                ' model 3 (C), and 3 shows model 4 (D).
                r.CB_Modelos.SelectedIndex = CInt(caso(0))
                Dim t As DataTable = r.DG_ResumParam.DataSource
                ' Every value in a row equals its sub-basin code, so Distinct leaves one number,
                ' as in "A:1". D's empty values join to nothing, giving "D:".
                Assert.Equal(caso.Skip(1), t.Rows.Cast(Of DataRow).Select(Function(x) CStr(x("NomElem")) & ":" & String.Join(" ", x.ItemArray.Skip(3).Distinct())))
            Next
        End Using
    End Sub

End Class
