' Stand-in for mpr.dll's network connection calls, which only Windows has. It keeps the
' connections (local name, remote name, user, flags) in a text file in the temp folder, so that a
' second run and the dialogs see them, and answers with Windows' codes. The dialogs are a plain
' message box that lists the current connections.
Imports System.IO

Public Structure NETRESOURCE
    Public dwType As Integer
    Public lpLocalName As String
    Public lpRemoteName As String
End Structure

Module mpr
    Public ReadOnly ConnectionFile As String = Path.Combine(Path.GetTempPath(), "velriLin.connections.txt")
    Public Const ERROR_BAD_NET_NAME As Integer = 67
    Public Const ERROR_ALREADY_ASSIGNED As Integer = 85
    Public Const ERROR_NOT_CONNECTED As Integer = 2250

    Public Function WNetAddConnection2(ByRef lpNetResource As NETRESOURCE, ByVal lpPassword As String, ByVal lpUserName As String, ByVal dwFlags As Integer) As Integer
        If Not lpNetResource.lpRemoteName Like "\\?*\?*" Then Return ERROR_BAD_NET_NAME
        Dim connections As List(Of String) = ReadConnections()
        Dim localName As String = lpNetResource.lpLocalName
        If localName <> "" AndAlso connections.Exists(Function(c) String.Equals(c.Split("|"c)(0), localName, StringComparison.OrdinalIgnoreCase)) Then
            Return ERROR_ALREADY_ASSIGNED
        End If
        connections.Add(String.Join("|", localName, lpNetResource.lpRemoteName, lpUserName, dwFlags))
        File.WriteAllLines(ConnectionFile, connections)
        Return 0
    End Function

    ''' <summary>
    ''' lpName is the local name or the remote name of the connection.
    ''' </summary>
    Public Function WNetCancelConnection2(ByVal lpName As String, ByVal dwFlags As Integer, ByVal fForce As Integer) As Integer
        Dim connections As List(Of String) = ReadConnections()
        Dim removed As Integer = connections.RemoveAll(Function(c) c.Split("|"c).Take(2).Contains(lpName, StringComparer.OrdinalIgnoreCase))
        If removed = 0 Then Return ERROR_NOT_CONNECTED
        File.WriteAllLines(ConnectionFile, connections)
        Return 0
    End Function

    Public Function WNetConnectionDialog(ByVal hWnd As IntPtr, ByVal dwType As Integer) As Integer
        Return ShowConnections(hWnd, "Drive connection")
    End Function

    Public Function WNetDisconnectDialog(ByVal hWnd As IntPtr, ByVal dwType As Integer) As Integer
        Return ShowConnections(hWnd, "Drive Disconnection")
    End Function

    Private Function ShowConnections(ByVal hWnd As IntPtr, ByVal Caption As String) As Integer
        Dim text As String = String.Join(vbLf, ReadConnections().Select(Function(c) c.Split("|"c)(0) & " " & c.Split("|"c)(1)))
        MessageBox.Show(Control.FromHandle(hWnd), If(text = "", "No network connections.", text), Caption)
        Return 0
    End Function

    Private Function ReadConnections() As List(Of String)
        If Not File.Exists(ConnectionFile) Then Return New List(Of String)
        Return File.ReadAllLines(ConnectionFile).ToList()
    End Function
End Module
