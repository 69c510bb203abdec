' Stand-in for the aejw.Network NetworkDrive class, which maps network drives through mpr.dll.
' Written from its callers in frm_NetworkDrives; it calls the mpr.dll stand-in in stubs/mpr.vb.
Imports System.ComponentModel

Namespace aejw.Network
    Public Class NetworkDrive
        Private Const CONNECT_UPDATE_PROFILE As Integer = &H1
        Private Const CONNECT_INTERACTIVE As Integer = &H8
        Private Const CONNECT_PROMPT As Integer = &H10
        Private Const CONNECT_CMD_SAVECRED As Integer = &H1000
        Private Const RESOURCETYPE_DISK As Integer = 1

        Public Property Force As Boolean
        Public Property Persistent As Boolean
        Public Property LocalDrive As String = ""
        Public Property PromptForCredentials As Boolean
        Public Property ShareName As String = ""
        Public Property SaveCredentials As Boolean

        Public Sub MapDrive()
            zMapDrive(Nothing, Nothing)
        End Sub

        Public Sub MapDrive(ByVal Password As String)
            zMapDrive(Nothing, Password)
        End Sub

        Public Sub MapDrive(ByVal Username As String, ByVal Password As String)
            zMapDrive(Username, Password)
        End Sub

        Public Sub UnMapDrive()
            zCheck(WNetCancelConnection2(LocalDrive, If(Persistent, CONNECT_UPDATE_PROFILE, 0), If(Force, 1, 0)))
        End Sub

        Public Sub ShowConnectDialog(ByVal ParentForm As Form)
            ' Here WNetConnectionDialog and WNetDisconnectDialog only show a message box listing
            ' the connections kept in a temp file and always return 0. Windows' mpr.dll instead
            ' opens its own dialogs, where the user connects or disconnects a drive.
            zCheck(WNetConnectionDialog(ParentForm.Handle, RESOURCETYPE_DISK))
        End Sub

        Public Sub ShowDisconnectDialog(ByVal ParentForm As Form)
            zCheck(WNetDisconnectDialog(ParentForm.Handle, RESOURCETYPE_DISK))
        End Sub

        Private Sub zMapDrive(ByVal Username As String, ByVal Password As String)
            Dim netResource As New NETRESOURCE With {.dwType = RESOURCETYPE_DISK, .lpLocalName = LocalDrive, .lpRemoteName = ShareName}
            Dim flags As Integer = 0
            If Persistent Then flags = flags Or CONNECT_UPDATE_PROFILE
            If PromptForCredentials Then flags = flags Or CONNECT_INTERACTIVE Or CONNECT_PROMPT
            If SaveCredentials Then flags = flags Or CONNECT_CMD_SAVECRED
            ' Force drops a connection that the drive already has; its result does not matter.
            If Force Then WNetCancelConnection2(LocalDrive, 0, 1)
            zCheck(WNetAddConnection2(netResource, Password, Username, flags))
        End Sub

        Private Sub zCheck(ByVal Code As Integer)
            If Code = 0 Then Exit Sub
            Select Case Code
                Case ERROR_BAD_NET_NAME : Throw New Win32Exception(Code, "The network name cannot be found.")
                Case ERROR_ALREADY_ASSIGNED : Throw New Win32Exception(Code, "The local device name is already in use.")
                Case ERROR_NOT_CONNECTED : Throw New Win32Exception(Code, "This network connection does not exist.")
                Case Else : Throw New Win32Exception(Code, "Network error " & Code & ".")
            End Select
        End Sub
    End Class
End Namespace
