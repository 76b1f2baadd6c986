''' <summary>
''' A dialog that picks a point layer of the map and two of its columns, a name and a unique integer
''' code. The caller sets DameGIS before showing it, then reads SeleccLayer, LayerAcuif, ColumnName
''' and ColumnCode once it closes. Choosing a layer fills both column lists. Choosing a code column
''' checks its values. A non-integer column can be replaced, if the user agrees, by a new ID_EvalHid
''' column numbered from 1 and saved to the layer.
''' </summary>
Public Class InfoAgregarAcuif

    Public SeleccLayer As Boolean = False
    Public LayerAcuif As Integer = -1
    Public ColumnName As String
    Public ColumnCode As String
    Public GISo As DotSpatial.Controls.Map

    ''' <summary>
    ''' Maps each CB_Layers index to its index in GISo.Layers, with one spare slot at the end.
    ''' Example: layers 0 (point), 1 (polygon), 2 (point) give {0, 2, unused}, so combo item 1 is
    ''' layer 2.
    ''' </summary>
    Private vector_indices(0) As Integer 'El GisLayer utiliza este vector


    Public WriteOnly Property DameGIS() As DotSpatial.Controls.Map
        Set(ByVal value As DotSpatial.Controls.Map)
            GISo = value
        End Set
    End Property


    Private Sub InfoAgregarAcuif_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        CB_Layers.Items.Clear()
        Dim map_layer As DotSpatial.Controls.MapPointLayer

        ' Only layers that convert to MapPointLayer are listed. Any layer that fails the
        ' conversion throws, and the empty Catch skips it.
        For i = 0 To GISo.Layers.Count - 1
            Try
                map_layer = GISo.Layers.Item(i)
                If Not map_layer Is Nothing Then
                    CB_Layers.Items.Add(map_layer.Name.ToString)
                    Dim tamano As Integer = vector_indices.Length
                    ' The index goes into the spare last slot, then the array grows by one to
                    ' leave a new spare.
                    vector_indices(tamano - 1) = i
                    ReDim Preserve vector_indices(tamano)
                End If
            Catch ex As Exception
            End Try
        Next

        SeleccLayer = False
        ' The dialog stays short, showing only the layer list, until a layer is chosen.
        Me.Height = 90

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' SeleccLayer stays False unless all three lists have a choice. With any list empty, the
        ' form stays open.
        If CB_Layers.SelectedIndex = -1 Or CB_Name.SelectedIndex = -1 Or CB_Code.SelectedIndex = -1 Then
            MsgBox(My.Resources.FaltaInfo, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub

        Else
            SeleccLayer = True
            ColumnName = CB_Name.SelectedItem.ToString
            ColumnCode = CB_Code.SelectedItem.ToString
            Me.Close()

        End If

    End Sub

    Private Sub CB_Layers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Layers.SelectedIndexChanged
        LayerAcuif = vector_indices(CB_Layers.SelectedIndex)

        ' Both column lists offer every column of the chosen layer.
        Dim columnas() As DataColumn = CType(GISo.Layers.Item(LayerAcuif), DotSpatial.Controls.MapPointLayer).DataSet.GetColumns()

        CB_Name.Items.Clear()
        CB_Code.Items.Clear()


        For i = 0 To columnas.Length - 1
            CB_Code.Items.Add(columnas(i).ColumnName)
            CB_Name.Items.Add(columnas(i).ColumnName)
        Next

        Me.Height = 208

    End Sub

    Private Sub CB_Code_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Code.SelectedIndexChanged

        If CB_Code.SelectedIndex <> -1 Then
            Dim column As String = CB_Code.SelectedItem.ToString
            Dim Layer As DotSpatial.Controls.MapPointLayer = CType(GISo.Layers.Item(LayerAcuif), DotSpatial.Controls.MapPointLayer)
            Dim TabladeDatos As DataTable = Layer.DataSet.DataTable
            Dim columnas() As DataColumn
            'Determino si la columna seleccionada es de tipo Integer

            If Not TabladeDatos.Columns.Item(column).DataType Is GetType(Integer) Then
                ' Setting SelectedIndex to -1 raises this handler again, and the check above lets
                ' it end at once.
                If MsgBox(My.Resources.ColumnaInteger, MsgBoxStyle.YesNo, My.Resources.atencion) = MsgBoxResult.No Then CB_Code.SelectedIndex = -1 : Exit Sub

                'Crear el ID_EvalHid una vez autorizado por el usuario
                Try
                    ' Add throws if ID_EvalHid already exists. That is taken as the column having
                    ' been made before.
                    Layer.DataSet.DataTable.Columns.Add("ID_EvalHid", GetType(Integer))

                Catch ex As Exception
                    MsgBox(My.Resources.YaID_EvalHid, MsgBoxStyle.OkOnly, My.Resources.atencion)
                    CB_Code.SelectedIndex = -1
                    Exit Sub

                End Try
                Dim i As Integer
                i = 1
                For Each fila As DataRow In TabladeDatos.Rows
                    ' Rows are numbered 1, 2, 3… in table order, so each code is distinct.
                    Layer.DataSet.DataTable.Rows(i - 1)("ID_EvalHid") = i
                    i += 1
                Next

                'Guardar los nuevos datos
                Layer.DataSet.Save()

                'Cargar tabla
                CB_Code.Items.Clear()
                columnas = Layer.DataSet.GetColumns()
                For j = 0 To columnas.Length - 1
                    CB_Code.Items.Add(columnas(j).ColumnName)
                Next
                ' Changing the selection raises this handler again, so the newly selected column
                ' goes through the same checks.
                CB_Code.SelectedIndex = columnas.Length - 1

                Exit Sub
            End If

            'Verficar que no existan valores redundantes

            Dim contador1 As Integer = 0
            ' The two counters are row positions, so a row is never compared with itself.
            ' contador2 restarts for each outer row.
            Dim contador2 As Integer = 0

            For Each fila1 As DataRow In TabladeDatos.Rows
                For Each fila2 As DataRow In TabladeDatos.Rows
                    ' Every pair of distinct rows is compared. The first repeated value rejects
                    ' the column. Equals also compares empty (null) values, which = cannot.
                    If contador1 <> contador2 AndAlso fila1(column).Equals(fila2(column)) Then
                        MsgBox(My.Resources.NovaloresRepetidos, MsgBoxStyle.OkOnly, My.Resources.atencion)
                        CB_Code.SelectedIndex = -1
                        Exit Sub
                    End If
                    contador2 += 1
                Next
                contador1 += 1
                contador2 = 0

            Next

        End If

    End Sub

End Class
