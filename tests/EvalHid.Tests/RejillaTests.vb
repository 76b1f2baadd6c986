''' <summary>
''' The sub-basin grid as Mono's grid runs it: the Delete key, a name typed in the new row, and the
''' columns once the sub-basins are saved.
''' </summary>
Public Class RejillaTests
    Implements IDisposable

    Private ReadOnly f As Form1 = Abrir(Crear())
    Private ReadOnly dialogos As New Dialogos()

    Public Sub Dispose() Implements IDisposable.Dispose
        f.abierto = False
        f.Close()
        f.Dispose()
        dialogos.Dispose()
        Directory.Delete(Path.GetDirectoryName(f.rutaBD), True)
    End Sub

    Private Function Nombres(ByVal sql As String) As IEnumerable(Of String)
        Return f.mcBDA.dtConsultaBD(sql, False).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)
    End Function

    <Fact>
    Sub SuprimirPideConfirmacionYBorraLaSubcuencaConSusDatos()
        AnyadirSubcuencas(f, "A", "B")
        f.DG_Cuencas.Rows(0).Selected = True
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DG_Cuencas, {New KeyEventArgs(Keys.Delete)})
        Assert.Equal({Global.EvalHid.My.Resources.EliminarCuenc}, dialogos.Textos)
        Assert.Equal({"B"}, Nombres("SELECT NomElem FROM TAuxEscElem"))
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
        Assert.Equal(2, f.DG_Cuencas.Rows.Count)
    End Sub

    <Fact>
    Sub GuardarDejaLaColumnaDeBotonesAlFinalYAnchasLasDemas()
        AnyadirSubcuencas(f, "A")
        Assert.Equal({"NomElem", "DESCRIPCION", "Botón"}, f.DG_Cuencas.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name))
        Assert.True(f.DG_Cuencas.Columns("NomElem").Width > 100)
    End Sub

End Class
