''' <summary>
''' Where the program runs from and where it keeps NetworkDrives.xml and NetworkDrives.ini.
''' </summary>
Module mdl_NetworkDrives
    Public DevEnviron As Boolean
    Public BINPath As String
    Public HOMEPath As String

    ''' <summary>
    ''' True only while a debugger runs the program.
    ''' </summary>
    Public Function IsInIDE() As Boolean
        Return Debugger.IsAttached
    End Function

    Public Function GetStartupPath() As String
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' The folder that holds NetworkDrives.xml and NetworkDrives.ini: the program's folder.
    ''' </summary>
    Public Function GetHOMEPath() As String
        Return GetStartupPath()
    End Function
End Module
