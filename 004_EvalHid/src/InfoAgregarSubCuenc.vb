' Lets the user choose a polygon layer of the map given through DameGIS, then pick its code, name
' and area columns, and hands the choices back through public fields. Load lists the layers that
' convert to MapPolygonLayer and records their map positions in vector_indices. Choosing a layer
' fills the three column combos from that layer's columns. The code and area handlers check each
' pick and clear it when it fails, and the code handler can add and save an ID_EvalHid column. The
' button sets SeleccLayer only when all four combos have a selection.
Option Explicit On

Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports System

Public Class InfoAgregarSubCuenc


    Public SeleccLayer As Boolean = False
    ''' <summary>
    ''' Map index of the chosen layer, -1 until a layer is picked; the column handlers use it to
    ''' reach that layer's table.
    ''' </summary>
    Public LayerSubCuenc As Integer = -1
    Public ColumnName As String
    Public ColumnArea As String
    Public ColumnCode As String
    Public GISo As Map
    ''' <summary>
    ''' Maps combo position to map layer index and always keeps one spare slot at the end. With
    ''' polygon layers at map positions 1 and 2 it ends as {1, 2, 0}.
    ''' </summary>
    Dim vector_indices(0) As Integer

    ''' <summary>
    ''' Must be set before the form loads, because Load reads GISo.Layers.
    ''' </summary>
    Public WriteOnly Property DameGIS() As Map
        Set(ByVal value As Map)
            GISo = value
        End Set
    End Property

    Private Sub InfoAgregarSubCuenc_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        CB_Layers.Items.Clear()
        For i = 0 To GISo.Layers.Count - 1
            Try
                Dim layer_polig As MapPolygonLayer
                ' The implicit conversion throws for a layer that is not a MapPolygonLayer, and
                ' the empty Catch skips that layer, so it never reaches the combo.
                layer_polig = GISo.Layers(i)

                If Not layer_polig Is Nothing Then
                    CB_Layers.Items.Add(layer_polig.Name.ToString)
                    Dim tamano As Integer
                    tamano = vector_indices.Length
                    ' Fills the spare last slot, then grows the array by one to make a new spare.
                    vector_indices(tamano - 1) = i
                    ReDim Preserve vector_indices(tamano)
                End If

            Catch ex As Exception

            End Try

        Next

        SeleccLayer = False
        ' The short height shows only the layer combo until a layer is chosen, which grows the
        ' form to 250.
        Me.Height = 90

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        If (CB_Layers.SelectedIndex = -1 Or CB_Area.SelectedIndex = -1 Or CB_Name.SelectedIndex = -1 Or CB_Codigo.SelectedIndex = -1) Then
            MsgBox(My.Resources.FaltaInfo, MsgBoxStyle.OkOnly, My.Resources.atencion)
            Exit Sub
        End If

        ' Set only after every combo has a selection, so a True value means the three column
        ' fields hold names.
        SeleccLayer = True

        ColumnCode = CB_Codigo.SelectedItem.ToString
        ColumnName = CB_Name.SelectedItem.ToString
        ColumnArea = CB_Area.SelectedItem.ToString
        Me.Close()

    End Sub

    Private Sub CB_Layers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_Layers.SelectedIndexChanged
        ' Combo position and layer position differ once layers have been skipped, hence the
        ' lookup.
        LayerSubCuenc = vector_indices(CB_Layers.SelectedIndex)
        Dim layer_polig As MapPolygonLayer
        layer_polig = CType(GISo.Layers(LayerSubCuenc), MapPolygonLayer)
        Dim columnas() As DataColumn
        columnas = layer_polig.DataSet.GetColumns()

        ' Clearing drops earlier column choices, so they must be picked again before Button1
        ' accepts.
        CB_Codigo.Items.Clear()
        CB_Name.Items.Clear()
        CB_Area.Items.Clear()


        For i = 0 To columnas.Length - 1
            CB_Codigo.Items.Add(columnas(i).ColumnName)
            CB_Name.Items.Add(columnas(i).ColumnName)
            CB_Area.Items.Add(columnas(i).ColumnName)
        Next

        Me.Height = 250
    End Sub

    Private Sub CB_Codigo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_Codigo.SelectedIndexChanged

        If CB_Codigo.SelectedIndex <> -1 Then
            Dim columna As String
            columna = CB_Codigo.SelectedItem.ToString
            Dim layer_polig As MapPolygonLayer
            Dim tabla As DataTable


            layer_polig = CType(GISo.Layers(LayerSubCuenc), MapPolygonLayer)
            tabla = layer_polig.DataSet.DataTable

            If tabla.Columns.Item(columna).DataType <> GetType(Integer) Then
                If MsgBox(My.Resources.ColumnaInteger, MsgBoxStyle.YesNo, My.Resources.atencion) = MsgBoxResult.No Then
                    ' Setting -1 raises this handler again, which the outer check ignores.
                    CB_Codigo.SelectedIndex = -1
                    Exit Sub
                Else
                    'Check si la tabla ya tiene un campo ID_EvalHid
                    Try
                        ' A DataTable rejects a second column with the same name, so an existing
                        ' ID_EvalHid ends in the Catch and the choice is cleared.
                        layer_polig.DataSet.DataTable.Columns.Add("ID_EvalHid", GetType(Integer))
                    Catch ex As Exception
                        MsgBox(My.Resources.YaID_EvalHid, vbOKOnly, My.Resources.atencion)
                        CB_Codigo.SelectedIndex = -1
                        Exit Sub
                    End Try

                    Dim i As Integer = 1
                    ' Numbers the rows 1, 2, 3 and on in table order, giving each polygon its own
                    ' integer code.
                    For Each objDataRow As DataRow In tabla.Rows
                        layer_polig.DataSet.DataTable.Rows(i - 1).Item("ID_EvalHid") = i
                        i += 1
                    Next
                    'Guardamos
                    layer_polig.DataSet.Save()

                    'Actualizamos el combo de columnas
                    CB_Codigo.Items.Clear()
                    Dim columnas() As DataColumn
                    columnas = layer_polig.DataSet.GetColumns()

                    ' Selecting the last column afterwards raises this handler again, so the new
                    ' integer column passes through the duplicate check below.
                    For i = 0 To columnas.Length - 1
                        CB_Codigo.Items.Add(columnas(i).ColumnName)
                    Next
                    'La nueva columna es la ultima... por lo menos deberia de serlo!
                    CB_Codigo.SelectedIndex = columnas.Length - 1

                    Exit Sub


                End If
            End If

            ' pos and pos2 are row positions; equal positions mean a row compared with itself
            ' and are skipped. Each pair is checked both ways, so 4 rows give 16 comparisons, 12
            ' of them between different rows.
            Dim pos As Integer = 0

            Dim pos2 As Integer = 0
            For Each objDataRow As DataRow In tabla.Rows
                For Each objDataRow2 As DataRow In tabla.Rows
                    ' Equals compares the boxed values, so two cells holding 3 match, and the
                    ' first repeat found clears the choice.
                    If pos <> pos2 AndAlso objDataRow(columna).Equals(objDataRow2(columna)) Then
                        MsgBox(My.Resources.NovaloresRepetidos, vbOKOnly, My.Resources.atencion)
                        CB_Codigo.SelectedIndex = -1
                        Exit Sub
                    End If
                    pos2 += 1
                Next
                pos += 1
                pos2 = 0
            Next

        End If

    End Sub

    Private Sub CB_Area_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_Area.SelectedIndexChanged
        If CB_Area.SelectedIndex <> -1 Then
            Dim columna As String
            columna = CB_Area.SelectedItem.ToString
            Dim layer_polig As MapPolygonLayer
            Dim tabla As DataTable
            layer_polig = CType(GISo.Layers(LayerSubCuenc), MapPolygonLayer)
            tabla = layer_polig.DataSet.DataTable

            Try
                Dim aux As Double
                ' Only the first row is tested. An empty table also throws at Rows(0), so a layer
                ' without rows cannot have an area column chosen.
                aux = Convert.ToDouble(tabla.Rows(0).Item(columna))

            Catch ex As Exception
                MsgBox(My.Resources.AreaNoString, vbOKOnly, My.Resources.atencion)
                CB_Area.SelectedIndex = -1
                Exit Sub
            End Try
            If tabla.Columns.Item(columna).DataType = GetType(String) Then

            End If

        End If
    End Sub

End Class
