''' <summary>
''' Jobs 14-16: the Options menu, the eye buttons and the share address.
''' </summary>
<Collection("ui")>
Public Class OptionsTests

    <Fact>
    Public Sub GenericPasswordOptionEnablesTheFieldAndReloadsTheGrid()
        Dim frm = StartForm("X:", "Y:")
        SetText(frm, "txtGenPassword", "generic")
        Menu(frm, "Options", "Use generic Password").PerformClick()
        Assert.True(Menu(frm, "Options", "Use generic Password").Checked)
        Assert.True(Find(Of TextBox)(frm, "txtGenPassword").Enabled)
        Assert.Equal("Connection data reloaded successful", Status(frm))
        ' With the option on, every row's Password cell decrypts to the generic value, not just
        ' the current row.
        Assert.All(Grid(frm).Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal("generic", velriLin.cls_Encypt.DecryptText(r.Cells("Password").Value)))
        Menu(frm, "Options", "Use generic Password").PerformClick()
        Assert.False(Find(Of TextBox)(frm, "txtGenPassword").Enabled)
        ' Switching the option off has to bring back the row's own password, pw2 for row 1.
        Assert.Equal("pw2", velriLin.cls_Encypt.DecryptText(Grid(frm).Rows(1).Cells("Password").Value))
        Done(frm)
    End Sub

    <Fact>
    Public Sub AutoSizeColumnsOptionTogglesAndReloadsTheGrid()
        Dim frm = StartForm("X:", "Y:")
        Menu(frm, "Options", "Auto size columns").PerformClick()
        Assert.True(Menu(frm, "Options", "Auto size columns").Checked)
        ' Reloading with the option on keeps both rows.
        Assert.Equal(2, Grid(frm).RowCount)
        Assert.Equal("Connection data reloaded successful", Status(frm))
        Menu(frm, "Options", "Auto size columns").PerformClick()
        Assert.False(Menu(frm, "Options", "Auto size columns").Checked)
        Done(frm)
    End Sub

    <Fact>
    Public Sub EyeButtonsShowAPasswordWhileHeld()
        Dim frm = StartForm("X:")
        ' Left button at (5,5). It is passed to the protected OnMouseDown and OnMouseUp by name,
        ' as a real press and release would raise them.
        Dim press As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        For Each pair In {({"btnPasswdShow", "txtPassword"}), ({"btnGenPasswdShow", "txtGenPassword"})}
            Dim box = Find(Of TextBox)(frm, pair(1))
            Assert.Equal("*"c, box.PasswordChar)
            Raise(Find(Of Button)(frm, pair(0)), "OnMouseDown", press)
            ' A PasswordChar of ChrW(0) shows the text unmasked while the button is held.
            Assert.Equal(ChrW(0), box.PasswordChar)
            Raise(Find(Of Button)(frm, pair(0)), "OnMouseUp", press)
            Assert.Equal("*"c, box.PasswordChar)
        Next
        Done(frm)
    End Sub

    <Fact>
    Public Sub ShareAddressTurnsColonsIntoDollarsAndIsBrowsed()
        Dim frm = StartForm("X:")
        SetText(frm, "txtAddress", "\\server\d:\data")
        ' "\\server\d:\data" becomes "\\server\d$\data": the colon changes as soon as the text is
        ' set.
        Assert.Equal("\\server\d$\data", GetText(frm, "txtAddress"))
        ' The folder picker opens; its first folder is chosen.
        Answering(DialogResult.OK, Sub() Click(frm, "btnGetUNCshare"),
                  Sub(d)
                      ' Chooses the tree's first node. The assert expects that node, on this
                      ' system, to be the Desktop folder under HOME.
                      Dim folders = AllControls(d).OfType(Of TreeView).First()
                      folders.SelectedNode = folders.Nodes(0)
                      Press(d, "OK")
                  End Sub)
        Assert.Equal(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "Desktop"), GetText(frm, "txtAddress"))
        Done(frm)
    End Sub
End Class
