' A dialog that lets the user pick a point layer from a DotSpatial map and two of its attribute
' columns, one for names and one for codes. On load it lists the map's point layers and records
' each one's map index in a parallel array. Choosing a layer fills both column lists. Choosing a
' code column requires an Integer column with unique values, or offers to add and save a numbered
' ID column instead. The caller must set the map before showing the dialog, then read the public
' fields once it closes.
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports System.Windows.Forms
Imports System.Data

Public Class InfoAgregarDesag
    Public SeleccLayer As Boolean = False
    Public LayerDesag As Integer = -1
    Public ColumnName, ColumnCode As String
    Public GISo As Map
    ''' <summary>
    ''' Maps each combo position to a layer index in GISo.Layers and always keeps one spare slot at
    ''' the end, so point layers at map indices 0 and 3 give {0, 3, 0}.
    ''' </summary>
    Private vector_indices(0) As Integer

    Public WriteOnly Property DameGIS() As Map
        Set(ByVal value As Map)
            GISo = value
        End Set
    End Property

    Private Sub InfoAgregarDesag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CB_Layers.Items.Clear()

        For i = 0 To GISo.Layers.Count - 1
            Dim lyr As MapPointLayer
            Try
                ' Casting a layer that is not a MapPointLayer throws InvalidCastException, which
                ' the empty Catch swallows, so only point layers get listed.
                lyr = CType(GISo.Layers(i), MapPointLayer)

                If lyr IsNot Nothing Then
                    CB_Layers.Items.Add(lyr.Name.ToString)
                    Dim tamano As Integer = vector_indices.Length
                    vector_indices(tamano - 1) = i
                    ReDim Preserve vector_indices(tamano)
                End If
            Catch ex As Exception

            End Try

        Next

        ' Closing the window without accepting leaves SeleccLayer False; the layer handler later
        ' enlarges the form to 208.
        Me.SeleccLayer = False
        Me.Height = 90
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Or evaluates all three tests, and any unset combo blocks acceptance.
        If CB_Layers.SelectedIndex = -1 Or CB_Name.SelectedIndex = -1 Or CB_Code.SelectedIndex = -1 Then
            MsgBox(My.Resources.FaltaInfo, , My.Resources.atencion)
            Exit Sub
        End If

        SeleccLayer = True
        ColumnName = CB_Name.SelectedItem.ToString
        ColumnCode = CB_Code.SelectedItem.ToString

        Close()
    End Sub

    Private Sub CB_Layers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Layers.SelectedIndexChanged
        ' The combo items were added in the same order as the array entries, so SelectedIndex can
        ' index vector_indices directly.
        LayerDesag = vector_indices(CB_Layers.SelectedIndex)

        Dim pointLayer As MapPointLayer = CType(GISo.Layers(LayerDesag), MapPointLayer)
        Dim columnas() As DataColumn = CType(pointLayer.DataSet, IAttributeSource).GetColumns
        CB_Name.Items.Clear()
        CB_Code.Items.Clear()

        For i = 0 To columnas.Length - 1
            CB_Code.Items.Add(columnas(i).ColumnName())
            CB_Name.Items.Add(columnas(i).ColumnName())

        Next
        Height = 208
    End Sub

    Private Sub CB_Code_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Code.SelectedIndexChanged
        If CB_Code.SelectedIndex <> -1 Then
            Dim ColumSelec As String = CB_Code.SelectedItem.ToString
            Dim pointLayer As MapPointLayer = CType(GISo.Layers(LayerDesag), MapPointLayer)
            Dim table As DataTable = pointLayer.DataSet.DataTable

            Dim tipo As Type
            tipo = table.Columns(ColumSelec).DataType

            If tipo IsNot GetType(Integer) Then
                Dim res As MsgBoxResult = MsgBox(My.Resources.ColumnaInteger, vbYesNo, My.Resources.atencion)
                If res = MsgBoxResult.No Then
                    Me.CB_Code.SelectedIndex = -1
                    Exit Sub
                End If
                Try
                    ' Fails if ID_EvalHid already exists, in which case the selection is cleared.
                    pointLayer.DataSet.DataTable.Columns.Add("ID_EvalHid", GetType(Integer))
                Catch ex As Exception
                    MsgBox(My.Resources.YaID_EvalHid, , My.Resources.atencion)
                    Me.CB_Code.SelectedIndex = -1
                    Exit Sub
                End Try

                ' Numbers rows 1..N in table order, with row 0 getting 1 and row 1 getting 2; dr
                ' only drives the count.
                Dim id As Integer = 1
                For Each dr As DataRow In table.Rows
                    pointLayer.DataSet.DataTable.Rows(id - 1)("ID_EvalHid") = id
                    id += 1
                Next

                pointLayer.DataSet.Save()

                CB_Code.Items.Clear()
                Dim columnas() As DataColumn = CType(pointLayer.DataSet, IAttributeSource).GetColumns
                For i = 0 To columnas.Length - 1
                    CB_Code.Items.Add(columnas(i).ColumnName())
                Next

                ' Selects the last listed column, where the new column is expected. Setting
                ' SelectedIndex re-raises this handler, which then runs the uniqueness check
                ' below.
                CB_Code.SelectedIndex = columnas.Length - 1
                Exit Sub
            Else

                ' Compares every row with every other row and skips a row against itself. With
                ' values 5, 7, 5, rows 0 and 2 match, so the warning appears and the selection is
                ' cleared.
                Dim contar_fila As Integer = 0
                Dim contar_fila2 As Integer = 0
                For Each dr As DataRow In table.Rows
                    For Each dr2 As DataRow In table.Rows
                        If contar_fila = contar_fila2 Then

                        Else
                            If dr(ColumSelec).Equals(dr2(ColumSelec)) Then
                                MsgBox(My.Resources.NovaloresRepetidos, , My.Resources.atencion)
                                Me.CB_Code.SelectedIndex = -1
                                Exit Sub
                            End If
                        End If
                        contar_fila2 = contar_fila2 + 1

                    Next
                    contar_fila = contar_fila + 1
                    contar_fila2 = 0
                Next
            End If

        End If

    End Sub
End Class
