Imports System.Xml

''' <summary>
''' Jobs 4-8: the grid and its records in NetworkDrives.xml.
''' </summary>
<Collection("ui")>
Public Class RecordTests

    ''' <summary>
    ''' Loads the file anew on each call, so it sees what is on disk rather than the form's
    ''' document. The ?. gives Nothing when no record has that ID, or the record lacks the
    ''' attribute.
    ''' </summary>
    Private Shared Function StoredAttribute(id As Integer, name As String) As String
        Dim doc As New XmlDocument()
        doc.Load(XmlFile)
        Return doc.SelectSingleNode("/MapDrives/MapDrive[@ID='" & id & "']/@" & name)?.Value
    End Function

    Private Shared Sub FillBoxes(frm As Form, description As String, user As String, password As String, drive As String, address As String)
        SetText(frm, "txtDescription", description)
        SetText(frm, "txtUsername", user)
        SetText(frm, "txtPassword", password)
        SetText(frm, "txtDrive", drive)
        SetText(frm, "txtAddress", address)
    End Sub

    <Fact>
    Public Sub NewRecordTakesTheNextFreeId()
        Dim frm = StartForm("X:", "Y:")
        ' The ID is changed in the grid only. Add then gives 8, one more than the highest ID, not
        ' 3 from the row count.
        Grid(frm).Rows(1).Cells(0).Value = 7
        Click(frm, "btnAdd")
        Assert.Equal("8", GetText(frm, "txtID"))
        Assert.Equal("", GetText(frm, "txtDescription"))
        ' Add stays disabled while the new record is unsaved.
        Assert.False(Find(Of Button)(frm, "btnAdd").Enabled)
        Done(frm)
    End Sub

    <Fact>
    Public Sub SavingANewRecordWritesItToTheFile()
        Dim frm = StartForm()
        Assert.Equal("1", GetText(frm, "txtID"))
        FillBoxes(frm, "Office", "anna", "secret", "Q:", "\\files\office")
        Find(Of CheckBox)(frm, "conPersistent").Checked = True
        ' A valid save shows no message box at all.
        Assert.Empty(Answering(DialogResult.OK, Sub() Click(frm, "btnSave")))
        Assert.Equal("Save share successful", Status(frm))
        Assert.Equal(1, Grid(frm).RowCount)
        Assert.Equal(("1", "Office"), (GetText(frm, "txtID"), GetText(frm, "txtDescription")))
        Assert.Equal("Office", StoredAttribute(1, "Description"))
        ' Check boxes are stored as the text "True", under the attribute name spelled
        ' "Persistant".
        Assert.Equal("True", StoredAttribute(1, "Persistant"))
        Assert.Equal("secret", velriLin.cls_Encypt.DecryptText(StoredAttribute(1, "Password")))
        ' A second start reads the record back.
        Done(frm)
        Dim doc As XmlDocument = Nothing
        ' CheckXML creates the document for the Nothing variable through ByRef. This read goes to
        ' the MapDriveAttrib child copy, not the record's own attribute.
        Assert.True(velriLin.mdl_XMLmanipulation.CheckXML(doc, XmlFile))
        Assert.Equal("Q:", doc.SelectSingleNode("/MapDrives/MapDrive/MapDriveAttrib/@MapDrive").Value)
    End Sub

    <Fact>
    Public Sub SaveRefusesEachBadInputWithItsMessage()
        Dim frm = StartForm()
        ' Each case breaks one box and keeps the rest valid: the drive "Q" lacks its colon, and
        ' the address "s\s" lacks the leading backslashes.
        Dim cases = {({"", "u", "p", "Q:", "\\s\s"}, "Please enter a valid Description"),
                     ({"d", "", "p", "Q:", "\\s\s"}, "Please enter a Username"),
                     ({"d", "u", "", "Q:", "\\s\s"}, "Please enter a Password"),
                     ({"d", "u", "p", "Q", "\\s\s"}, "Please enter a valid Map Drive"),
                     ({"d", "u", "p", "Q:", "s\s"}, "Please enter a Shared Drive")}
        For Each c In cases
            FillBoxes(frm, c.Item1(0), c.Item1(1), c.Item1(2), c.Item1(3), c.Item1(4))
            Assert.Equal({c.Item2}, Answering(DialogResult.OK, Sub() Click(frm, "btnSave")))
        Next
        ' "/" is a mounted drive here, so a drive named so is already in use.
        FillBoxes(frm, "d", "u", "p", "/", "\\s\s")
        Assert.Equal({"The entered Map Drive is already in use."}, Answering(DialogResult.OK, Sub() Click(frm, "btnSave")))
        ' A non-numeric ID is refused even though every other box is valid.
        SetText(frm, "txtID", "x")
        Assert.Equal({"Please enter a ID"}, Answering(DialogResult.OK, Sub() Click(frm, "btnSave")))
        ' The trailing space matches only record elements, not the root MapDrives, so no refused
        ' save reached the file.
        Assert.DoesNotContain("<MapDrive ", File.ReadAllText(XmlFile))
        Done(frm)
    End Sub

    <Fact>
    Public Sub SavingAStoredRecordUpdatesItInPlace()
        Dim frm = StartForm("X:", "Y:")
        Grid(frm).CurrentCell = Grid(frm).Rows(1).Cells(0)
        ' The ampersand, quotes and angle bracket must be escaped on write and read back
        ' unchanged, in both the attribute and the child copy.
        FillBoxes(frm, "Changed & ""new"" <b>", "bob", "newpw", "Z:", "\\other\share")
        Find(Of CheckBox)(frm, "conSaveCred").Checked = True
        Click(frm, "btnSave")
        Assert.Equal("Save share successful", Status(frm))
        Assert.Equal(2, Grid(frm).RowCount)
        Dim doc As New XmlDocument()
        doc.Load(XmlFile)
        ' Still two records, so the save replaced record 2 rather than appending one.
        Assert.Equal(2, doc.SelectNodes("/MapDrives/MapDrive").Count)
        For Each name In {"@Description", "MapDriveAttrib/@Description"}
            Assert.Equal("Changed & ""new"" <b>", doc.SelectSingleNode("/MapDrives/MapDrive[@ID='2']/" & name).Value)
        Next
        Assert.Equal("Z:", StoredAttribute(2, "MapDrive"))
        Assert.Equal("True", StoredAttribute(2, "SaveCred"))
        Assert.Equal("newpw", velriLin.cls_Encypt.DecryptText(StoredAttribute(2, "Password")))
        ' Record 1 keeps its description.
        Assert.Equal("Share 1", StoredAttribute(1, "Description"))
        ' The record's own drive, mapped and so mounted, is not refused as in use: "/" is mounted here.
        Grid(frm).Rows(1).Cells("Map Drive").Value = "/"
        Grid(frm).CurrentCell = Grid(frm).Rows(1).Cells(0)
        ' The error expected is about the drive's form, not the in-use message.
        Assert.Equal({"Please enter a valid Map Drive"}, Answering(DialogResult.OK, Sub() Click(frm, "btnSave")))
        Done(frm)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRecordAfterConfirmation()
        Dim frm = StartForm("X:", "Y:", "Z:")
        Grid(frm).CurrentCell = Grid(frm).Rows(0).Cells(0)
        ' Answering No keeps all three rows. Each click shows exactly one confirmation box.
        Assert.Single(Answering(DialogResult.No, Sub() Click(frm, "btnDelete")))
        Assert.Equal(3, Grid(frm).RowCount)
        Assert.Single(Answering(DialogResult.Yes, Sub() Click(frm, "btnDelete")))
        Assert.Equal(2, Grid(frm).RowCount)
        Assert.Null(StoredAttribute(1, "ID"))
        ' After row 0 goes, the boxes show the new first row, ID 2.
        Assert.Equal("2", GetText(frm, "txtID"))
        ' A row selected in code, as Connect all leaves it, goes from the grid and the file alike.
        Grid(frm).Rows(1).Selected = True
        Answering(DialogResult.Yes, Sub() Click(frm, "btnDelete"))
        Assert.Null(StoredAttribute(3, "ID"))
        Assert.Equal({"2"}, Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("ID").Value)))
        Done(frm)
    End Sub

    <Fact>
    Public Sub DeleteCancelsAnUnsavedNewRecord()
        Dim frm = StartForm("X:")
        Click(frm, "btnAdd")
        ' The unsaved record takes ID 2, after the stored 1.
        Assert.Equal("2", GetText(frm, "txtID"))
        Answering(DialogResult.Yes, Sub() Click(frm, "btnDelete"))
        ' Deleting the unsaved record goes back to stored record 1 and enables Add again, and the
        ' file still holds record 1.
        Assert.Equal("1", GetText(frm, "txtID"))
        Assert.True(Find(Of Button)(frm, "btnAdd").Enabled)
        Assert.Equal("1", StoredAttribute(1, "ID"))
        Done(frm)
    End Sub

    <Fact>
    Public Sub SelectingARowFillsTheBoxesWithTheDecryptedPassword()
        Dim frm = StartForm("X:", "Y:")
        ' On start the first row fills the boxes.
        Assert.Equal("1", GetText(frm, "txtID"))
        Grid(frm).CurrentCell = Grid(frm).Rows(1).Cells(0)
        Assert.Equal("Share 2", GetText(frm, "txtDescription"))
        ' The box shows the password decrypted, while the grid cell holds the encrypted text.
        Assert.Equal("pw2", GetText(frm, "txtPassword"))
        Assert.Equal("Y:", GetText(frm, "txtDrive"))
        Assert.True(Find(Of CheckBox)(frm, "conForce").Checked)
        Done(frm)
    End Sub
End Class
