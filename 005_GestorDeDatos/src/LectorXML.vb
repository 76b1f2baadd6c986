Option Explicit On
Imports System.Xml

Public Class LectorXML
    Dim mXMLDoc As Object
    'Lee el comando, ya sea en formato texto o xml (con informacion previa en formato XML)
    'True, si el comando es en formato XML
    'False, si el comando es en formato texto
    Public Sub New()
        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, external DTDs and entities are not fetched while loading.
        doc.XmlResolver = Nothing
        mXMLDoc = doc
    End Sub

    Public Function Lee(ByVal lsComando As String) As Boolean
        Try

            ' The text is first tried as a file path or URI, then as literal XML.
            mXMLDoc.load(lsComando)
            Return True
        Catch e As Exception
            Try
                mXMLDoc.loadXML(lsComando)
                Return True
            Catch ee As Exception
                Return False
            End Try

        End Try
    End Function

    'False si no se encuentra la etiqueta
    Public Function DameValor(ByRef lsNode As String, Optional ByVal indice As Integer = 0) As String
        Dim laNodeList As Xml.XmlNodeList

        Try
            laNodeList = mXMLDoc.getElementsByTagName(lsNode)

            If laNodeList.Count = 0 Then
                ' A missing tag gives the string "False", while any error, such as an index past
                ' the last match, gives an empty string.
                Return "False"
            End If
            ' InnerXml keeps child markup, not only text.
            Return laNodeList.ItemOf(indice).InnerXml

        Catch e As Exception
            Return ""
        End Try
    End Function
    'Dime si existe un tag, y cuantos
    Public Function DimeCuantos(ByVal etiqueta As String) As Integer
        Dim laNodeList As Xml.XmlNodeList
        Try
            laNodeList = mXMLDoc.getElementsByTagName(etiqueta)
            Return laNodeList.Count
        Catch e As Exception
            Return 0
        End Try
    End Function

End Class
