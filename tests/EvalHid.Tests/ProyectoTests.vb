''' <summary>
''' Exercises a project's whole life through Form1. Proyecto.Crear builds a fresh database copy with
''' its series files, and Proyecto.Abrir shows the window and opens the project. Closing the window
''' under a Dialogos given Yes or No decides whether the edits survive. The first test reopens the
''' same database to check that sub-basins, chosen dates, ETP columns and enabled controls come
''' back, and that a .bak sits beside the database only while a project is open. The other tests
''' check that a No answer restores the file byte for byte and that the chosen unit is stored in
''' APO_UNIDADES.
''' </summary>
Public Class ProyectoTests

    <Fact>
    Sub AbrirUnProyectoLlenaSubcuencasYFechasDesdeLosArchivosDeSeries()
        Dim rutaBD As String = Proyecto.Crear()
        Using d As New Dialogos(DialogResult.Yes), f As Form1 = Proyecto.Abrir(rutaBD)
            Proyecto.AnyadirSubcuencas(f, "Alto", "Bajo")
            ' Indices 1 and 2 pick "11 1940" and "12 1940" among the three months of the
            ' precipitation series.
            f.CB_FechIni.SelectedIndex = 1
            f.CB_FechFin.SelectedIndex = 2
            f.Close()
            ' Closing shows exactly one dialog, and its Yes keeps the changes that the reopening
            ' checks.
            Assert.Equal(1, d.Mostrados)
        End Using
        Assert.False(File.Exists(rutaBD & ".bak"))

        Using d As New Dialogos(DialogResult.Yes), f As Form1 = Proyecto.Abrir(rutaBD)
            Assert.Equal({"Alto", "Bajo"}, f.Dt_NomCuencas.Rows.Cast(Of DataRow).Select(Function(r) r("NomElem").ToString))
            Assert.Equal("Alto", f.DG_Cuencas.Rows(0).Cells("NomElem").Value)
            Assert.True(f.DG_Cuencas.Columns.Contains("Botón"))
            Assert.Equal({"10 1940", "11 1940", "12 1940"}, f.CB_FechIni.Items.Cast(Of String))
            Assert.Equal(1, f.CB_FechIni.SelectedIndex)
            Assert.Equal(2, f.CB_FechFin.SelectedIndex)
            ' The ETP titles come from the file Crear wrote by replacing Estacion with ETP in the
            ' precipitation text.
            Assert.Equal({"ETP A", "ETP B"}, f.ColumETP)
            Assert.True(f.GB_Fechas.Enabled)
            Assert.True(f.CargarParámetrosToolStripMenuItem.Enabled)
            Assert.True(File.Exists(rutaBD & ".bak"))
            f.Close()
        End Using
        Directory.Delete(Path.GetDirectoryName(rutaBD), True)
    End Sub

    <Fact>
    Sub CerrarSinConservarLosCambiosRestauraLaBaseDeDatos()
        Dim rutaBD As String = Proyecto.Crear()
        Dim original As Byte() = File.ReadAllBytes(rutaBD)
        Using d As New Dialogos(DialogResult.No), f As Form1 = Proyecto.Abrir(rutaBD)
            Proyecto.AnyadirSubcuencas(f, "Alto")
            ' Adding a sub-basin already changes the file, so the byte equality after Close can
            ' only come from a restore.
            Assert.NotEqual(original, File.ReadAllBytes(rutaBD))
            f.Close()
        End Using
        Assert.Equal(original, File.ReadAllBytes(rutaBD))
        Assert.False(File.Exists(rutaBD & ".bak"))
        Directory.Delete(Path.GetDirectoryName(rutaBD), True)
    End Sub

    <Fact>
    Sub OpcionesMarcaLasUnidadesElegidas()
        Dim rutaBD As String = Proyecto.Crear()
        Using d As New Dialogos(DialogResult.Yes), f As Form1 = Proyecto.Abrir(rutaBD)
            f.OpcionesToolStripMenuItem.PerformClick()
            Dim unidades = f.OpcionesToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).ToList()
            Assert.Equal(3, unidades.Count)
            Assert.True(unidades(0).Checked)
            unidades(2).PerformClick()
            f.Close()
        End Using
        Dim bda As New GestorDeDatos.EditorBDA(rutaBD, 1)
        bda.AbrirBDA()
        Assert.Equal("3", bda.sConsultaBD("SELECT Codigo FROM APO_UNIDADES WHERE Checked = 1"))
        bda.CerrarBDA()
        Directory.Delete(Path.GetDirectoryName(rutaBD), True)
    End Sub

End Class
