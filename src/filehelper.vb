' Static file-system helpers for listing, copying and deleting files and folders. Listing, folder
' deletion and the single-file delete print errors to the debug output and carry on.
' CopyFileAndFolder and FileCopyStream pass their exceptions to the caller. The copy and delete
' steps call Application.DoEvents so the user interface keeps processing messages during long or
' repeated calls. FileCopyStream reports progress into a ProgressBar and Label supplied by the
' caller.
Imports System.IO

''' <summary>
''' FileHelper Business Layer
''' </summary>
Public Class FileHelper

    ''' <summary>
    ''' Walks the tree with an explicit stack instead of recursion. Each popped directory adds its
    ''' files first, then pushes its subdirectories, which are therefore visited in reverse of the
    ''' order GetDirectories lists them. A directory that cannot be read is reported and skipped
    ''' without stopping the walk.
    ''' </summary>
    Overloads Shared Function GetFilesRecursive(ByVal initial As String) As List(Of [String])
        ' This list stores the results.
        Dim result As New List(Of [String])()

        Try
            ' This stack stores the directories to process.
            Dim stack As New Stack(Of [String])()

            ' Add the initial directory
            stack.Push(initial)

            ' Continue processing for each stacked directory
            Do While stack.Count > 0
                ' Get top directory string
                Dim dir As String = stack.Pop()
                Try
                    ' Add all immediate file paths
                    result.AddRange(Directory.GetFiles(dir, "*.*"))

                    ' Loop through all subdirectories and add them to the stack.
                    Dim directoryName As String
                    For Each directoryName In Directory.GetDirectories(dir)
                        stack.Push(directoryName)
                    Next

                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try
            Loop
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
        ' Return the list
        Return result

    End Function

    ''' <summary>
    ''' Copies one file into the matching subfolder under destPath. Example: sourcePath C:\Src,
    ''' destPath D:\Dst and fullFName C:\Src\A\b.txt give strPath C:\Src\A, strFileName b.txt,
    ''' relative part \A and target D:\Dst\A\b.txt. So fullFName must start with sourcePath, and
    ''' neither root should end in a separator, so that the relative part begins with exactly one.
    ''' </summary>
    Shared Sub CopyFileAndFolder(ByVal sourcePath As String, ByVal destPath As String, ByVal fullFName As String)
        Try
            Dim strPath As String
            Dim strFileName As String
            strPath = Left(fullFName, InStrRev(fullFName, Path.DirectorySeparatorChar) - 1)
            strFileName = Mid(fullFName, strPath.Length + 2)
            destPath += Mid(strPath, sourcePath.Length + 1)
            If Not Directory.Exists(destPath) Then Directory.CreateDirectory(destPath)
            Dim fromName As String = System.IO.Path.Combine(strPath, System.IO.Path.GetFileName(strFileName))
            Dim toName As String = Path.Combine(destPath, Path.GetFileName(strFileName))

            ' Overwrites an existing target. The loop below then waits, pumping messages, until
            ' the target is visible.
            File.Copy(fromName, toName, True)

            While Not (File.Exists(toName))
                Debug.Print("File copy in progress...")
                Application.DoEvents()
            End While

            Application.DoEvents()

        Catch ex As Exception
            Debug.Print(ex.Message)
            ' The exception is passed on after logging, so a failed copy reaches the caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the file and waits until it is gone. Any error, such as a locked file, is only
    ''' printed, so the caller gets no signal of failure. A missing file is not an error, since
    ''' File.Delete ignores it.
    ''' </summary>
    Shared Sub DeleteFile_Wait(fullFName As String)
        Try
            File.Delete(fullFName)

            While (File.Exists(fullFName))
                Debug.Print("File deletion in progress...")
                Application.DoEvents()
            End While

            Application.DoEvents()

        Catch ex As Exception
            Debug.Print(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes child folders before their parent, because Directory.Delete without the recursive
    ''' flag only removes empty folders. A folder still holding files raises an exception, which is
    ''' printed and ends that call. The parent's loop then continues with the next sibling.
    ''' </summary>
    Shared Sub DeleteSubFolder(ByVal path As String)
        ' see https://stackoverflow.com/questions/1393764/how-can-i-delete-folders for the recursion
        Try
            If Directory.Exists(path) Then
                For Each subdirectory As String In Directory.GetDirectories(path)
                    DeleteSubFolder(subdirectory)
                Next
                Directory.Delete(path)
                Application.DoEvents()
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies in chunks through BinaryReader and BinaryWriter, updating pgb and lbl after each
    ''' chunk. Any existing destination is deleted first because the writer opens with CreateNew.
    ''' </summary>
    Shared Function FileCopyStream(ByVal FILE_NAME As String, ByVal FILE_NAME_D As String, ByVal pgb As ProgressBar, ByVal lbl As Label) As Boolean
        'FileIO with Stream and BinaryReader/Writer
        Dim m_BuffSize As Integer = 1024
        Dim Pos As Integer = 0
        Dim Cur As Integer
        Dim Perc As Integer
        Dim FS_R As System.IO.FileStream = Nothing
        Dim FS_W As System.IO.FileStream = Nothing
        Try
            Cur = 0
            Perc = 0
            pgb.Minimum = Perc
            pgb.Maximum = 100
            If System.IO.File.Exists(FILE_NAME_D) Then System.IO.File.Delete(FILE_NAME_D)
            FS_R = New System.IO.FileStream(FILE_NAME, IO.FileMode.Open, IO.FileAccess.Read)
            FS_W = New System.IO.FileStream(FILE_NAME_D, IO.FileMode.CreateNew)
            Dim BR As New System.IO.BinaryReader(FS_R)
            Dim BW As New System.IO.BinaryWriter(FS_W)
            ' An upper bound of m_BuffSize gives an array of 1025 bytes, so each read takes up to
            ' 1025 bytes.
            Dim BA(m_BuffSize) As Byte  'Byte-array
            Dim ReadBA() As Byte
            BR.BaseStream.Position = 0
            Do Until Pos = BR.BaseStream.Length
                ReadBA = BR.ReadBytes(BA.Length)
                BW.Write(ReadBA)
                Pos = Pos + ReadBA.Length
                ' Example for a 3000-byte file: 1025/3000*100 rounds to 34, then 2050 gives 68,
                ' and the last 950-byte read brings Pos to 3000 and the value to 100. An empty
                ' file skips the loop, and the bar is set straight to 100.
                Cur = CInt((Pos / BR.BaseStream.Length) * 100)
                ' progress bar 
                pgb.Value = Cur
                'percent
                lbl.Text = Cur & "%"
                Application.DoEvents()
            Loop
            pgb.Value = 100
            BR.Close()
            BW.Close()
            Return True
        Catch ex As Exception
            FileCopyStream = False
            Throw ex
        Finally
            ' Releases both files after a failed copy too.
            If FS_R IsNot Nothing Then FS_R.Close()
            If FS_W IsNot Nothing Then FS_W.Close()
        End Try
    End Function

End Class
