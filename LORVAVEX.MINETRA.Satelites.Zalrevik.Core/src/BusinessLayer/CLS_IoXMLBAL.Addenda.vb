Imports System.Xml

Namespace BusinessLayer

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The Addenda element of the voucher's XML (a child of its root), or Nothing when it has none.</summary>
        Public Function GetAddendaNode(ByVal XML As String) As XmlNode
            Dim doc As New XmlDocument
            doc.LoadXml(XML)
            Return doc.DocumentElement.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Addenda")
        End Function
    End Class

End Namespace
