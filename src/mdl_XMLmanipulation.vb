Imports System.IO
Imports System.Xml

''' <summary>
''' The mapping list NetworkDrives.xml: root MapDrives, one MapDrive a record, each with its ten
''' values as attributes and again as one MapDriveAttrib child a value.
''' </summary>
Module mdl_XMLmanipulation

    ''' <summary>
    ''' Loads XmlFile into Doc, made when Nothing; False when the file is missing or not well-formed.
    ''' </summary>
    Public Function CheckXML(ByRef Doc As XmlDocument, ByVal XmlFile As String) As Boolean
        If Doc Is Nothing Then Doc = New XmlDocument()
        If Not File.Exists(XmlFile) Then Return False
        Try
            Doc.Load(XmlFile)
            Return True
        Catch ex As XmlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes Doc the empty list and writes it to XmlFile.
    ''' </summary>
    Public Sub CreateXML(ByVal Doc As XmlDocument, ByVal XmlFile As String)
        Doc.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?><MapDrives />")
        Doc.Save(XmlFile)
    End Sub

    ''' <summary>
    ''' Appends a MapDrive for MapRec and writes Doc to XmlFile.
    ''' </summary>
    Public Sub InsertXML(ByVal Doc As XmlDocument, ByVal XmlFile As String)
        Dim values As String(,) = {{"ID", MapRec.ID}, {"Description", MapRec.Description}, {"Username", MapRec.Username},
                                   {"Password", MapRec.Password}, {"MapDrive", MapRec.MapDrive}, {"SharedDriveAddr", MapRec.SharedDriveAddr},
                                   {"Persistant", MapRec.Persistant}, {"PromptForCred", MapRec.PromptForCred}, {"Force", MapRec.Force},
                                   {"SaveCred", MapRec.SaveCred}}
        Dim record As XmlElement = Doc.CreateElement("MapDrive")
        For idx As Integer = 0 To values.GetUpperBound(0)
            record.SetAttribute(values(idx, 0), values(idx, 1))
        Next
        For idx As Integer = 0 To values.GetUpperBound(0)
            Dim attrib As XmlElement = Doc.CreateElement("MapDriveAttrib")
            attrib.SetAttribute(values(idx, 0), values(idx, 1))
            record.AppendChild(attrib)
        Next
        Doc.DocumentElement.AppendChild(record)
        Doc.Save(XmlFile)
    End Sub

    ''' <summary>
    ''' Removes what XPath selects relative to the root element, e.g. "MapDrive[@ID='3']".
    ''' </summary>
    Public Sub Delete(ByVal Doc As XmlDocument, ByVal XPath As String)
        For Each node As XmlNode In Doc.DocumentElement.SelectNodes(XPath).Cast(Of XmlNode)().ToList()
            node.ParentNode.RemoveChild(node)
        Next
    End Sub
End Module
