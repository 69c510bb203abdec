''' <summary>
''' Jobs 18-20: the pickers of cls_SelfmadeClass, FileHelper and Utils.
''' </summary>
<Collection("ui")>
Public Class HelperTests
    ''' <summary>
    ''' Each test gets a new instance, so the constructor rebuilds this folder every time. Each of
    ''' the three files holds its own relative name as text, and later asserts compare file contents
    ''' instead of paths.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "velriLin.files")

    ''' <summary>
    ''' Deletes the folder first, so files copied or deleted by an earlier test cannot leak into the
    ''' next one.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        For Each name In {"src/a/b.txt", "src/a/c/d.txt", "src/e.txt"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Root, name)))
            File.WriteAllText(Path.Combine(Root, name), name)
        Next
    End Sub

    ''' <summary>
    ''' Types name into the open file dialog and presses its button.
    ''' </summary>
    Private Shared Function Choose(name As String, button As String) As Action(Of Form)
        ' Takes the first ComboBox whose text is still empty as the file-name box, types the name
        ' into it, and then presses the button with the given caption.
        Return Sub(d)
                   AllControls(d).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = name
                   Press(d, button)
               End Sub
    End Function

    <Fact>
    Public Sub PickersOpenInTheProgramFolderAndReturnTheChoice()
        ' The expected result is under Home, so this assert also shows that the picker opens in
        ' that folder and that a bare name typed into the box is joined to it.
        File.WriteAllText(Path.Combine(Home, "picked.png"), "")
        Dim picker As New velriLin.cls_SelfmadeClass()
        Dim extension = "PNG"
        Dim chosen As String = Nothing
        ' The extension is not changed by a successful pick: "PNG" goes in and comes out.
        Answering(DialogResult.OK, Sub() chosen = picker.GetImageFileName("", extension), Choose("picked.png", "Open"))
        Assert.Equal(Path.Combine(Home, "picked.png"), chosen)
        Assert.Equal("PNG", extension)
        ' The image filter shows photos of the three-letter JPEG extension.
        File.WriteAllText(Path.Combine(Home, "photo.JPG"), "")
        Dim listed As IEnumerable(Of String) = Nothing
        ' This handler only reads the item texts from the dialog's ListView and cancels, so
        ' nothing is picked and only the filter's listing is checked.
        Answering(DialogResult.OK, Sub() picker.GetImageFileName("", extension),
                  Sub(d)
                      listed = AllControls(d).OfType(Of ListView).First().Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
                      Press(d, "Cancel")
                  End Sub)
        Assert.Contains("photo.JPG", listed)
        ' Same check for the save dialog, with a file that does not exist yet.
        Answering(DialogResult.OK, Sub() chosen = picker.PutFileName(), Choose("notes.txt", "Save"))
        Assert.Equal(Path.Combine(Home, "notes.txt"), chosen)
        ' Cancelled, the Word picker gives no name and no extension.
        extension = "PDF"
        ' With no handler, the single message box with this text is the only dialog that gets
        ' answered.
        Assert.Equal({"Verzeichnis wählen..."}, Answering(DialogResult.OK, Sub() chosen = picker.GetFileName(Root, extension)))
        Assert.Equal(("", ""), (chosen, extension))
    End Sub

    <Fact>
    Public Sub FileHelperListsAndCopiesKeepingFolders()
        Dim src = Path.Combine(Root, "src")
        ' Contents are sorted before the compare, so the listing's order and path separators do
        ' not matter.
        Assert.Equal({"src/a/b.txt", "src/a/c/d.txt", "src/e.txt"}, velriLin.FileHelper.GetFilesRecursive(src).Select(Function(f) File.ReadAllText(f)).OrderBy(Function(f) f))
        ' Copies one file from deep in src. The assert below expects dst/a/c to be created to
        ' match.
        velriLin.FileHelper.CopyFileAndFolder(src, Path.Combine(Root, "dst"), Path.Combine(src, "a", "c", "d.txt"))
        Assert.Equal("src/a/c/d.txt", File.ReadAllText(Path.Combine(Root, "dst", "a", "c", "d.txt")))
        ' A source that does not exist has to throw before anything is copied.
        Assert.Throws(Of FileNotFoundException)(Sub() velriLin.FileHelper.CopyFileAndFolder(src, Path.Combine(Root, "dst"), Path.Combine(src, "none.txt")))
    End Sub

    <Fact>
    Public Sub FileHelperDeletesFilesAndOnlyEmptyFolders()
        Dim src = Path.Combine(Root, "src")
        velriLin.FileHelper.DeleteFile_Wait(Path.Combine(src, "a", "c", "d.txt"))
        Assert.False(File.Exists(Path.Combine(src, "a", "c", "d.txt")))
        ' Deleting d.txt leaves a/c empty. The test expects DeleteSubFolder to remove that folder
        ' but keep a, which still holds b.txt.
        velriLin.FileHelper.DeleteSubFolder(src)
        Assert.False(Directory.Exists(Path.Combine(src, "a", "c")))
        Assert.True(File.Exists(Path.Combine(src, "a", "b.txt")))
    End Sub

    <Fact>
    Public Sub FileCopyStreamCopiesWithProgressAndThrowsForAMissingSource()
        Dim source = Path.Combine(Root, "big.bin")
        Dim target = Path.Combine(Root, "copy.bin")
        ' Byte values repeat 0 to 250 over 2050 bytes, so a chunk written at the wrong offset
        ' would differ from the source.
        Dim data = Enumerable.Range(0, 2050).Select(Function(i) CByte(i Mod 251)).ToArray()
        File.WriteAllBytes(source, data)
        ' An existing target is filled first, so the byte compare shows it is replaced, not kept
        ' or appended to.
        File.WriteAllText(target, "old")
        Dim bar As New ProgressBar()
        Dim percent As New Label()
        Assert.True(velriLin.FileHelper.FileCopyStream(source, target, bar, percent))
        Assert.Equal(data, File.ReadAllBytes(target))
        Assert.Equal((100, "100%"), (bar.Value, percent.Text))
        ' A missing source has to throw FileNotFoundException, not return False.
        Assert.Throws(Of FileNotFoundException)(Function() velriLin.FileHelper.FileCopyStream(Path.Combine(Root, "none"), target, bar, percent))
    End Sub

    <Fact>
    Public Sub UtilsGivesMaxAndMin()
        Assert.Equal(5, velriLin.Utils.Max(3, 5))
        ' Strings work too: "b" sorts after "a", so Max returns "b".
        Assert.Equal("b", velriLin.Utils.Max("b", "a"))
        Assert.Equal(3, velriLin.Utils.Min(5, 3))
    End Sub
End Class
