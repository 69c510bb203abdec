Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' XML helpers for the mapping list. DocumentToString and NodeToString write alike (two-space
''' indents, the same line breaks), so a node's text can be found inside its document's text.
''' </summary>
Public Class cls_XmlHelper

    Public Shared Function CreateXmlDocument() As XmlDocument
        Return New XmlDocument()
    End Function

    ''' <summary>
    ''' The attribute's value for each node in node order; Nothing when the list has no node.
    ''' </summary>
    Public Shared Function GetAttributeArray(ByVal NodeList As XmlNodeList, ByVal AttributeName As String) As String()
        If NodeList.Count = 0 Then Return Nothing
        Return NodeList.Cast(Of XmlNode)().Select(Function(n) If(n.Attributes(AttributeName) Is Nothing, Nothing, n.Attributes(AttributeName).Value)).ToArray()
    End Function

    ''' <summary>
    ''' The whole document, its declaration saying utf-8.
    ''' </summary>
    Public Shared Function DocumentToString(ByVal Doc As XmlDocument) As String
        Return WriteXml(Doc, False)
    End Function

    ''' <summary>
    ''' The node's XML without declaration, or "&lt;Node_Empty /&gt;" for Nothing.
    ''' </summary>
    Public Shared Function NodeToString(ByVal Node As XmlNode) As String
        If Node Is Nothing Then Return "<Node_Empty />"
        Return WriteXml(Node, True)
    End Function

    Private Shared Function WriteXml(ByVal Node As XmlNode, ByVal OmitDeclaration As Boolean) As String
        Dim settings As New XmlWriterSettings()
        settings.Indent = True
        settings.IndentChars = "  "
        settings.OmitXmlDeclaration = OmitDeclaration
        settings.ConformanceLevel = ConformanceLevel.Auto
        settings.Encoding = New UTF8Encoding(False)
        Using stream As New MemoryStream()
            Using writer As XmlWriter = XmlWriter.Create(stream, settings)
                Node.WriteTo(writer)
            End Using
            Return Encoding.UTF8.GetString(stream.ToArray())
        End Using
    End Function
End Class
