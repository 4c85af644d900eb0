Imports System.Xml
''' <summary>
''' The few System.Xml steps mdl_XMLmanipulation needs. A path is relative to the document
''' element; its last step names the element to append.
''' </summary>
Public Class cls_XmlHelper

    Public Shared Sub CreateAttribute(node As XmlNode, name As String, value As String)
        CType(node, XmlElement).SetAttribute(name, value)
    End Sub

    ''' <summary>
    ''' Appends a new element below the last node the rest of path selects, so when an application
    ''' already has a Licence the attributes go to the Licence appended just before.
    ''' </summary>
    Public Shared Sub Insert(doc As XmlDocument, path As String, attNames() As String, attValues() As String)
        Dim pos As Integer = path.LastIndexOf("/")
        Dim parent As XmlNode = doc.DocumentElement
        If pos >= 0 Then
            Dim nodes As XmlNodeList = doc.DocumentElement.SelectNodes(path.Substring(0, pos))
            parent = nodes(nodes.Count - 1)
        End If
        Dim node As XmlElement = doc.CreateElement(path.Substring(pos + 1))
        For i As Integer = 0 To attNames.Length - 1
            node.SetAttribute(attNames(i), attValues(i))
        Next
        parent.AppendChild(node)
    End Sub

    Public Shared Sub Insert(doc As XmlDocument, path As String, attName As String, attValue As String)
        Insert(doc, path, {attName}, {attValue})
    End Sub

    Public Shared Sub SetAttributeValue(node As XmlNode, name As String, value As String)
        CType(node, XmlElement).SetAttribute(name, value)
    End Sub

    Public Shared Function GetAttributeValue(node As XmlNode, name As String) As String
        Return CType(node, XmlElement).GetAttribute(name)
    End Function

End Class
