' Wraps the standard Windows Forms file and folder dialogs so callers get a chosen path back as a
' string, with German titles and filters. The three open-file functions follow one pattern. An
' empty start folder is replaced by AppPath(), and the passed extension preselects a filter. The
' dialog is shown, and the extension of the name that comes back is written upper-case into the
' ByRef argument. That returned code has the same spelling GetFileName and GetImageFileName
' compare against, so it can be passed into the next call to reopen on the same filter.
Imports System.Data.OleDb
Imports System.Type
Imports Microsoft.Win32
Imports System.IO.Directory
Imports Microsoft.VisualBasic.FileIO

Public Class cls_SelfmadeClass

    ''' <summary>
    ''' Returns Nothing unless the user confirms with OK, so callers can test for a cancelled
    ''' choice.
    ''' </summary>
    Public Function GetUNCshare() As String
        Dim MyBFD As FolderBrowserDialog = New FolderBrowserDialog
        MyBFD.ShowNewFolderButton = True
        If MyBFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Return MyBFD.SelectedPath
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The filter holds a single INI entry, so FileExtension only serves as the default extension
    ''' here. The preset name PrintAll.INI appears in the dialog's name box.
    ''' </summary>
    Public Function GetINIFileName(ByVal OpenFolder As String,
                           ByRef FileExtension As String) As String

        Dim ofdBrowse As OpenFileDialog = New OpenFileDialog
        Dim strFilter As String
        Dim intPos As Integer

        If OpenFolder.Length = 0 Then
            OpenFolder = AppPath()
        End If

        strFilter = ("Steuerdatei (*.INI)|*.INI")

        ofdBrowse.InitialDirectory = OpenFolder
        ofdBrowse.Filter = strFilter
        ofdBrowse.Title() = "Steuerdatei wählen..."
        ofdBrowse.FilterIndex = 1
        ofdBrowse.DefaultExt = FileExtension
        ofdBrowse.RestoreDirectory = True
        ofdBrowse.FileName = "PrintAll.INI"

        ofdBrowse.ShowDialog()
        ' Takes everything after the last dot and upper-cases it: C:\Steuer\PrintAll.ini gives
        ' INI. Without a dot, InStrRev returns 0 and the whole name comes back upper-cased; an
        ' empty name gives an empty string.
        intPos = InStrRev(ofdBrowse.FileName, ".")
        FileExtension = UCase$(Mid$(ofdBrowse.FileName, intPos + 1))
        GetINIFileName = ofdBrowse.FileName
    End Function

    Public Function GetFileName(ByVal OpenFolder As String,
                           ByRef FileExtension As String) As String

        Dim ofdBrowse As OpenFileDialog = New OpenFileDialog
        Dim strFilter As String
        Dim intPos As Integer

        If OpenFolder.Length = 0 Then
            OpenFolder = AppPath()
        End If

        strFilter = ("MS Word-Dateien - 2003 oder älter(*.DOC)|*.DOC" &
                                        "|MS Word-Dateien - 2007 oder neuer(*.DOCX)|*.DOCX" &
                                        "|MS Word-Dateien - 2007 oder neuer; Makro(*.DOCM)|*.DOCM" &
                                        "|Rich Text Format (*.RTF)|*.RTF" &
                                        "|Adobe PDF-Dateien(*.PDF)|*.PDF")

        ofdBrowse.InitialDirectory = OpenFolder
        ofdBrowse.Filter = strFilter
        ofdBrowse.Title() = "Verzeichnis wählen..."

        ' FilterIndex counts the description|pattern pairs of strFilter from 1. The comparison is
        ' case-sensitive, so lower-case docx or any unknown code falls back to the DOC filter.
        If FileExtension = "DOC" Then
            ofdBrowse.FilterIndex = 1
        ElseIf FileExtension = "DOCX" Then
            ofdBrowse.FilterIndex = 2
        ElseIf FileExtension = "DOCM" Then
            ofdBrowse.FilterIndex = 3
        ElseIf FileExtension = "RTF" Then
            ofdBrowse.FilterIndex = 4
        ElseIf FileExtension = "PDF" Then
            ofdBrowse.FilterIndex = 5
        Else
            ofdBrowse.FilterIndex = 1
        End If
        ofdBrowse.RestoreDirectory = True

        ofdBrowse.ShowDialog()
        ' Uses the same extension derivation as GetINIFileName, so picking a .docx file returns
        ' DOCX, which selects filter 2 on the next call.
        intPos = InStrRev(ofdBrowse.FileName, ".")
        FileExtension = UCase$(Mid$(ofdBrowse.FileName, intPos + 1))
        GetFileName = ofdBrowse.FileName
    End Function

    Public Function GetImageFileName(ByVal OpenFolder As String,
                           ByRef ImageFileExtension As String) As String

        Dim ofdBrowse As OpenFileDialog = New OpenFileDialog
        Dim strFilter As String
        Dim intPos As Integer

        If OpenFolder.Length = 0 Then
            OpenFolder = AppPath()
        End If

        strFilter = ("Bilddateien (*.JPEG, *.JPG, *.GIF, *.PNG, *.TIFF, *.BMP, *.WMF)|*.JPEG; *.JPG; *.GIF; *.PNG; *.TIFF; *.BMP; *.WMF" &
                                        "|Alle Dateien(*.*)|*.*")

        ofdBrowse.InitialDirectory = OpenFolder
        ofdBrowse.Filter = strFilter
        ofdBrowse.Title() = "Bilddatei wählen..."

        ' Only these exact upper-case extensions select the image filter; anything else opens on
        ' "Alle Dateien".
        If ImageFileExtension = "JPEG" Or ImageFileExtension = "JPG" Or ImageFileExtension = "GIF" Or ImageFileExtension = "PNG" Or ImageFileExtension = "TIFF" Or ImageFileExtension = "BMP" Or ImageFileExtension = "WMF" Then
            ofdBrowse.FilterIndex = 1
        Else
            ofdBrowse.FilterIndex = 2
        End If
        ofdBrowse.RestoreDirectory = True

        ofdBrowse.ShowDialog()
        intPos = InStrRev(ofdBrowse.FileName, ".")
        ImageFileExtension = UCase$(Mid$(ofdBrowse.FileName, intPos + 1))
        GetImageFileName = ofdBrowse.FileName
    End Function

    ''' <summary>
    ''' Always starts in AppPath(). The result is whatever FileName holds after the dialog closes;
    ''' the dialog result is not checked.
    ''' </summary>
    Public Function PutFileName() As String

        Dim sfdBrowse As SaveFileDialog = New SaveFileDialog
        Dim strFilter As String

        sfdBrowse.InitialDirectory = AppPath()

        strFilter = ("TXT-Dateien (*.TXT)|*.TXT" &
                                        "|Alle (*.*)|*.*")

        sfdBrowse.Filter = strFilter
        sfdBrowse.Title() = "Textdatei angeben..."
        sfdBrowse.FilterIndex = 1
        sfdBrowse.RestoreDirectory = True

        sfdBrowse.ShowDialog()
        PutFileName = sfdBrowse.FileName
    End Function

    ''' <summary>
    ''' Returns SelectedPath whatever the dialog result is, unlike GetUNCshare.
    ''' </summary>
    Public Function GetPathName() As String


        Dim MyBFD As FolderBrowserDialog = New FolderBrowserDialog
        MyBFD.ShowDialog()
        GetPathName = MyBFD.SelectedPath

    End Function

End Class
