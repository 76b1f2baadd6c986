' Stand-in for DotSpatial.Symbology (not served by any registry here): the selection of a layer,
' with the members EvalHid calls.
Namespace Symbology

    Public Interface ISelection
        Inherits IAttributeSource
        ReadOnly Property Count As Integer
    End Interface

    ''' <summary>The selected features of a layer, as row indices in the order they were chosen.</summary>
    Public Class IndexSelection
        Implements ISelection

        Friend ReadOnly Indices As New List(Of Integer)
        Private ReadOnly datos As IFeatureSet

        Public Sub New(ByVal fs As IFeatureSet)
            datos = fs
        End Sub

        Public ReadOnly Property Count As Integer Implements ISelection.Count
            Get
                Return Indices.Count
            End Get
        End Property

        Public Function GetAttributes(ByVal startIndex As Integer, ByVal numRows As Integer) As DataTable Implements IAttributeSource.GetAttributes
            Dim tabla As DataTable = datos.DataTable.Clone()
            For i = startIndex To startIndex + numRows - 1
                tabla.ImportRow(datos.DataTable.Rows(Indices(i)))
            Next
            Return tabla
        End Function

        Public Function GetColumns() As DataColumn() Implements IAttributeSource.GetColumns
            Return datos.GetColumns()
        End Function

    End Class

End Namespace
