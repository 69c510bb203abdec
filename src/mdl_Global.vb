' Declares one module-wide drive-mapping record and its structure, whose fields all hold text,
' including the yes/no options.
Imports System.Xml.Serialization
Module mdl_Global
    ''' <summary>
    ''' Public module field, so any code in the project can read or change this single instance;
    ''' being a Structure, assigning it copies every field.
    ''' </summary>
    Public MapRec As MappingRecord

    Public Structure MappingRecord
        Public ID As String
        Public Username As String
        Public Description As String
        Public Password As String
        Public MapDrive As String
        Public SharedDriveAddr As String
        Public Persistant As String
        Public PromptForCred As String
        Public Force As String
        Public SaveCred As String
    End Structure
End Module
