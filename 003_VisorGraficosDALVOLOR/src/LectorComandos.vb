''' <summary>
''' Loads one XML document, first treating the input as a location and, if that fails, as literal
''' XML text. It then returns the inner XML of an element found by tag name and index, so Lee must
''' succeed before DameValor is called.
''' </summary>
Friend Class LectorComandos
    Private mXMLDoc As New System.Xml.XmlDocument With {.XmlResolver = Nothing}

    Public Function Lee(ByVal lsComando As String) As Boolean
        Lee = False
        Try
            mXMLDoc.load(lsComando)
            Lee = True
        Catch ex As Exception
            Try
                mXMLDoc.loadXML(lsComando)
                Lee = True
            Catch ex2 As Exception
                Lee = False
            End Try
        End Try
    End Function

    Public Function DameValor(ByRef lsNode As String, Optional ByVal indice As Integer = 0) As String
        Try
            Dim miList As System.Xml.XmlNodeList = mXMLDoc.getElementsByTagName(lsNode)
            If miList.Count = 0 Then
                ' A missing tag gives the text "False", while a bad index or other error gives "".
                DameValor = "False"
                Exit Function
            End If
            DameValor = miList.Item(indice).InnerXml
        Catch ex As Exception
            DameValor = ""
        End Try
    End Function
End Class
