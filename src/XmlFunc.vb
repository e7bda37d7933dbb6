Imports System.Xml

Friend Class XmlFunc
    ''' <summary>
    ''' Appends the XML declaration (1.0, UTF-8) and the root element DOC to an empty document and
    ''' returns that root.
    ''' </summary>
    Public Shared Function NewXml(ByVal xmlDoc As XmlDocument) As XmlElement
        ' XML宣言の作成と追加
        Dim xmlDec As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        xmlDoc.AppendChild(xmlDec)
        ' ルート要素の作成と追加
        Dim rootElement As XmlElement = xmlDoc.CreateElement("DOC")
        xmlDoc.AppendChild(rootElement)
        Return rootElement
    End Function
End Class
