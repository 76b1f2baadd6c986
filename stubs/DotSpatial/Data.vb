' Stand-in for DotSpatial.Data (not served by any registry here): the feature set of a shapefile
' with the members EvalHid calls. NetTopologySuite.IO.Esri.Shapefile reads the geometry and the
' .dbf attributes, and writes the .dbf back.

Namespace Data

    Public Interface IAttributeSource
        Function GetAttributes(ByVal startIndex As Integer, ByVal numRows As Integer) As DataTable
        Function GetColumns() As DataColumn()
    End Interface

    Public Interface IFeatureSet
        Inherits IAttributeSource
        ReadOnly Property DataTable As DataTable
        Property Filename As String
        Sub Save()
    End Interface

    Public Class FeatureSet
        Implements IFeatureSet

        ''' <summary>One geometry per row of DataTable, in the same order.</summary>
        Public ReadOnly Property Geometries As New List(Of Geometry)
        Public ReadOnly Property DataTable As New DataTable Implements IFeatureSet.DataTable
        Public Property Filename As String Implements IFeatureSet.Filename
        Private ReadOnly campos As New List(Of DbfField)
        Private codificacion As System.Text.Encoding

        Public Shared Function Open(ByVal fileName As String) As FeatureSet
            Dim fs As New FeatureSet With {.Filename = fileName}
            Using lector = Shapefile.OpenRead(fileName)
                fs.codificacion = lector.Encoding
                For Each campo As DbfField In lector.Fields
                    fs.campos.Add(campo)
                    fs.DataTable.Columns.Add(campo.Name, TipoColumna(campo))
                Next
                While lector.Read()
                    fs.Geometries.Add(lector.Geometry)
                    fs.DataTable.Rows.Add(fs.campos.Select(Function(c) c.Value).ToArray())
                End While
            End Using
            fs.DataTable.AcceptChanges()
            Return fs
        End Function

        Private Shared Function TipoColumna(ByVal campo As DbfField) As Type
            If TypeOf campo Is DbfNumericInt32Field Then Return GetType(Integer)
            If TypeOf campo Is DbfNumericInt64Field Then Return GetType(Long)
            If TypeOf campo Is DbfDateField Then Return GetType(Date)
            If TypeOf campo Is DbfLogicalField Then Return GetType(Boolean)
            If TypeOf campo Is DbfCharacterField Then Return GetType(String)
            Return GetType(Double)
        End Function

        ''' <summary>
        ''' Rewrites the .dbf from DataTable. Columns added to the table (such as ID_EvalHid) become
        ''' new fields at the end; the .shp and .shx stay as they are.
        ''' </summary>
        Public Sub Save() Implements IFeatureSet.Save
            For Each col As DataColumn In DataTable.Columns
                If Not campos.Exists(Function(c) c.Name = col.ColumnName) Then campos.Add(DbfField.Create(col.ColumnName, col.DataType))
            Next
            Using escritor As New Dbf.DbfWriter(IO.Path.ChangeExtension(Filename, ".dbf"), campos, codificacion)
                For Each fila As DataRow In DataTable.Rows
                    escritor.Write(campos.ToDictionary(Function(c) c.Name, Function(c) If(IsDBNull(fila(c.Name)), Nothing, fila(c.Name))))
                Next
            End Using
            DataTable.AcceptChanges()
        End Sub

        Public Function GetAttributes(ByVal startIndex As Integer, ByVal numRows As Integer) As DataTable Implements IAttributeSource.GetAttributes
            Dim tabla As DataTable = DataTable.Clone()
            For i = startIndex To startIndex + numRows - 1
                tabla.ImportRow(DataTable.Rows(i))
            Next
            Return tabla
        End Function

        Public Function GetColumns() As DataColumn() Implements IAttributeSource.GetColumns
            Return DataTable.Columns.Cast(Of DataColumn)().ToArray()
        End Function

    End Class

End Namespace
