''' <summary>
''' The sub-basin grid as Mono's grid runs it: the Delete key, a name typed in the new row, and the
''' columns once the sub-basins are saved.
''' </summary>
Public Class RejillaTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own project and window.
    ''' </summary>
    Private ReadOnly f As Form1 = Abrir(Crear())
    Private ReadOnly dialogos As New Dialogos()

    Public Sub Dispose() Implements IDisposable.Dispose
        f.abierto = False
        f.Close()
        f.Dispose()
        dialogos.Dispose()
        ' The folder comes from f.rutaBD, the only place where the path that Crear returned is
        ' kept.
        Directory.Delete(Path.GetDirectoryName(f.rutaBD), True)
    End Sub

    Private Function Nombres(ByVal sql As String) As IEnumerable(Of String)
        ' Takes each row's first column as text, read through the form's own editor mcBDA.
        Return f.mcBDA.dtConsultaBD(sql, False).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)
    End Function

    ''' <summary>Types a name in a row's name cell.</summary>
    Private Sub Escribe(ByVal fila As Integer, ByVal nombre As String)
        ' CurrentCell is set before BeginEdit so the name cell is the one in edit. Writing to
        ' EditingControl types without committing, so the commit happens only on the test's later
        ' click or key.
        f.DG_Cuencas.CurrentCell = f.DG_Cuencas.Rows(fila).Cells("NomElem")
        f.DG_Cuencas.BeginEdit(True)
        f.DG_Cuencas.EditingControl.Text = nombre
    End Sub

    ''' <summary>The grid's own handling of a mouse press or a key (Enter ends an edit).</summary>
    Private Sub Pulsa(ByVal metodo As String, ByVal argumento As Object)
        ' Calls the grid's protected handler by reflection, so the grid reacts as it would to real
        ' input without a message loop.
        GetType(DataGridView).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DG_Cuencas, {argumento})
    End Sub

    Private Function Clic(ByVal fila As Integer) As MouseEventArgs
        Dim celda As Drawing.Rectangle = f.DG_Cuencas.GetCellDisplayRectangle(f.DG_Cuencas.Columns("NomElem").Index, fila, False)
        ' A point five pixels inside the cell's corner puts the press inside that cell.
        Return New MouseEventArgs(MouseButtons.Left, 1, celda.X + 5, celda.Y + 5, 0)
    End Function

    <Fact>
    Sub SuprimirPideConfirmacionYBorraLaSubcuencaConSusDatos()
        AnyadirSubcuencas(f, "A", "B")
        Suprime(f.DG_Cuencas, 0)
        Assert.Equal({Global.EvalHid.My.Resources.EliminarCuenc}, dialogos.Textos)
        Assert.Equal({"B"}, Nombres("SELECT NomElem FROM TAuxEscElem"))
        ' Deleting A, code 1, leaves B with code 2, so codes are not renumbered.
        Assert.Equal({"2"}, Nombres("SELECT CODIGO_CUENCA FROM APO_CUENCAS"))
    End Sub

    <Fact>
    Sub UnNombreEscritoEnLaFilaNuevaSeGuardaSinFilasEnBlanco()
        f.DG_Cuencas.CurrentCell = f.DG_Cuencas.Rows(f.DG_Cuencas.NewRowIndex).Cells("NomElem")
        f.DG_Cuencas.BeginEdit(True)
        f.DG_Cuencas.EditingControl.Text = "Nueva"
        f.DG_Cuencas.EndEdit()
        f.GuardaCuencas()
        Assert.Equal({"Nueva"}, Nombres("SELECT NomElem FROM TAuxEscElem"))
        Assert.Equal({"1"}, Nombres("SELECT CODIGO_CUENCA FROM APO_CUENCAS"))
        ' The two rows are the saved Nueva and the grid's empty new row, so no blank row was
        ' saved.
        Assert.Equal(2, f.DG_Cuencas.Rows.Count)
    End Sub

    <Fact>
    Sub UnNombreVaciadoSeRechazaYVuelveTambienEnLaUltimaFila()
        AnyadirSubcuencas(f, "A", "B")
        Escribe(0, "")
        ' A click on another row ends the edit of the emptied name. The same is then done for the
        ' last row, with a click back on row 0.
        Pulsa("OnMouseDown", Clic(1))
        Escribe(1, "")
        Pulsa("OnMouseDown", Clic(0))
        f.GuardaCuencas()
        ' Each emptied name gives one NomNoBlanco, and both names come back as A and B.
        Assert.Equal({Global.EvalHid.My.Resources.NomNoBlanco, Global.EvalHid.My.Resources.NomNoBlanco}, dialogos.Textos)
        Assert.Equal({"A", "B"}, Nombres("SELECT NomElem FROM TAuxEscElem ORDER BY CodElemento"))
    End Sub

    <Fact>
    Sub UnNombreDeMasDe50AcabadoConIntroSeRechazaYLaRejillaSigue()
        AnyadirSubcuencas(f, "A", "B")
        ' Fifty-seven characters is over the limit of 50.
        Escribe(0, New String("x"c, 57))
        Pulsa("ProcessDialogKey", Keys.Enter)
        Assert.Equal({Global.EvalHid.My.Resources.NomNoMas50}, dialogos.Textos)
        Assert.Equal("A", f.DG_Cuencas.Rows(0).Cells("NomElem").Value)
        ' The old name stays, and Enter still moves the current cell down to row 1.
        Assert.Equal(1, f.DG_Cuencas.CurrentCell.RowIndex)
    End Sub

    <Fact>
    Sub GuardarDejaLaColumnaDeBotonesAlFinalYAnchasLasDemas()
        AnyadirSubcuencas(f, "A")
        ' Only visible columns are taken, in display order, so the button column must be last
        ' after saving.
        Assert.Equal({"NomElem", "DESCRIPCION", "Botón"}, f.DG_Cuencas.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name))
        Assert.True(f.DG_Cuencas.Columns("NomElem").Width > 100)
    End Sub

End Class
