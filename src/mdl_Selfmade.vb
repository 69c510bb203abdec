Imports System.IO

''' <summary>
''' Shared globals and helpers: the INI file, messages, debug output and direct INI access.
''' </summary>
Module mdl_Selfmade
    Public INIfile As String
    Public msg As String
    ''' <summary>
    ''' Marker file in the temp folder; while it exists, DebugOutputOn is set at start.
    ''' </summary>
    Public DebugOutputFile As String = "NetworkDrives.debug"
    Public DebugOutputOn As Boolean
    ''' <summary>
    ''' SucheKeyInSYSDirect puts the value found into index 1.
    ''' </summary>
    Public SuchKeyValue(1) As String

    ''' <summary>
    ''' Reads Key in [Section] of INI file IniFile into SuchKeyValue(1); "" when either is missing.
    ''' </summary>
    Public Sub SucheKeyInSYSDirect(ByVal Section As String, ByVal Key As String, ByRef SuchKeyValue() As String, ByVal IniFile As String)
        Dim lines As String() = File.ReadAllLines(IniFile)
        Dim idx As Integer = FindKeyLine(lines, Section, Key)
        SuchKeyValue(1) = ""
        If idx >= 0 Then SuchKeyValue(1) = Mid(lines(idx), InStr(lines(idx), "=") + 1).Trim()
    End Sub

    ''' <summary>
    ''' Writes Key=Value into [Section] of IniFile, replacing the key's line or adding the key, and
    ''' the section when it is missing.
    ''' </summary>
    Public Sub PutKeyInSYSDirect(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal IniFile As String)
        Dim lines As New List(Of String)
        If File.Exists(IniFile) Then lines.AddRange(File.ReadAllLines(IniFile))
        Dim idx As Integer = FindKeyLine(lines.ToArray(), Section, Key)
        If idx >= 0 Then
            lines(idx) = Key & "=" & Value
        Else
            idx = lines.FindIndex(Function(l) IsSection(l, Section))
            If idx < 0 Then
                lines.Add("[" & Section & "]")
                idx = lines.Count - 1
            End If
            ' The key goes after the section's last non-empty line.
            Dim last As Integer = idx
            For i As Integer = idx + 1 To lines.Count - 1
                If lines(i).Trim().StartsWith("[") Then Exit For
                If lines(i).Trim() <> "" Then last = i
            Next
            lines.Insert(last + 1, Key & "=" & Value)
        End If
        File.WriteAllLines(IniFile, lines)
    End Sub

    ''' <summary>
    ''' Index of the Key line in [Section], or -1. Names are compared ignoring case.
    ''' </summary>
    Private Function FindKeyLine(ByVal Lines As String(), ByVal Section As String, ByVal Key As String) As Integer
        Dim inSection As Boolean = False
        For i As Integer = 0 To Lines.Length - 1
            Dim line As String = Lines(i).Trim()
            If line.StartsWith("[") Then
                inSection = IsSection(line, Section)
            ElseIf inSection AndAlso InStr(line, "=") > 0 AndAlso String.Equals(Strings.Left(line, InStr(line, "=") - 1).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Function IsSection(ByVal Line As String, ByVal Section As String) As Boolean
        Return String.Equals(Line.Trim(), "[" & Section & "]", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub FA_DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The program's folder.
    ''' </summary>
    Public Function AppPath() As String
        Return GetStartupPath()
    End Function
End Module
