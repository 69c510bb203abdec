''' <summary>
''' Jobs 9-13 and 17: connections through the mpr.dll stand-in, whose file lists them, and the
''' donate box.
''' </summary>
<Collection("ui")>
Public Class NetworkTests

    ''' <summary>
    ''' Each line of the mpr connection file is local|remote|user|flags, as WNetAddConnection2
    ''' writes it. With no file yet, the result is an empty array.
    ''' </summary>
    Private Shared Function Connections() As String()
        Return If(File.Exists(velriLin.mpr.ConnectionFile), File.ReadAllLines(velriLin.mpr.ConnectionFile), {})
    End Function

    <Fact>
    Public Sub MapDriveConnectsWithTheCredentialsInTheBoxes()
        Dim frm = StartForm("X:", "Y:")
        Find(Of CheckBox)(frm, "conPersistent").Checked = True
        Click(frm, "btnMapDrive")
        Assert.Equal("Drive map successful", Status(frm))
        ' The trailing 1 is CONNECT_UPDATE_PROFILE, added because Persistent is checked. The mpr
        ' module writes the flags as a decimal number.
        Assert.Equal({"X:|\\server\share1|user1|1"}, Connections())
        ' A password alone, then no credentials at all.
        Grid(frm).CurrentCell = Grid(frm).Rows(1).Cells(0)
        SetText(frm, "txtUsername", "")
        Click(frm, "btnMapDrive")
        ' The empty username shows up as nothing between the second and third bars.
        Assert.Equal("Y:|\\server\share2||0", Connections().Last())
        SetText(frm, "txtPassword", "")
        Click(frm, "btnMapDrive")
        ' Y: is already mapped here, so this succeeds only because the row's Force box is on.
        ' zMapDrive cancels the Y: line first, and the file again ends with exactly one Y: line.
        Assert.Equal("Y:|\\server\share2||0", Connections().Last())
        Assert.Equal("Drive map successful", Status(frm))
        Done(frm)
    End Sub

    <Fact>
    Public Sub MapDriveUsesTheGenericPasswordWhenOn()
        Dim frm = StartForm("X:")
        SetText(frm, "txtGenPassword", "generic")
        Menu(frm, "Options", "Use generic Password").PerformClick()
        SetText(frm, "txtPassword", "own")
        Click(frm, "btnMapDrive")
        ' With the option on, the typed "own" is replaced by the generic password before mapping.
        Assert.Equal("generic", GetText(frm, "txtPassword"))
        Assert.Single(Connections())
        Done(frm)
    End Sub

    <Fact>
    Public Sub MapDriveFailuresShowTheirMessage()
        Dim frm = StartForm("X:")
        ' Without Force, the second map of X: gets ERROR_ALREADY_ASSIGNED. zCheck turns that code
        ' into the message shown in the box and in the status bar.
        Find(Of CheckBox)(frm, "conForce").Checked = False
        Click(frm, "btnMapDrive")
        Assert.Equal({"Cannot map drive!" & vbLf & "Error: The local device name is already in use."}, Answering(DialogResult.OK, Sub() Click(frm, "btnMapDrive")))
        Assert.Equal("Cannot map drive! - The local device name is already in use.", Status(frm))
        ' With Force the drive is mapped again.
        Find(Of CheckBox)(frm, "conForce").Checked = True
        SetText(frm, "txtAddress", "\\server\other")
        Click(frm, "btnMapDrive")
        ' Force cancels the old X: line and adds the new one. The flags stay 0, because Force adds
        ' no connection flag.
        Assert.Equal({"X:|\\server\other|user1|0"}, Connections())
        ' "server" does not match the \\host\share pattern, so WNetAddConnection2 returns
        ' ERROR_BAD_NET_NAME.
        SetText(frm, "txtAddress", "server")
        Assert.Equal({"Cannot map drive!" & vbLf & "Error: The network name cannot be found."}, Answering(DialogResult.OK, Sub() Click(frm, "btnMapDrive")))
        Done(frm)
    End Sub

    <Fact>
    Public Sub UnMapDriveDisconnectsTheDriveInTheBoxes()
        Dim frm = StartForm("X:")
        Click(frm, "btnMapDrive")
        Click(frm, "btnUnMapDrive")
        Assert.Equal("Drive unmap successful", Status(frm))
        Assert.Empty(Connections())
        ' A second unmap finds no X: line, so ERROR_NOT_CONNECTED comes back as this message.
        Assert.Equal({"Cannot unmap drive!" & vbLf & "Error: This network connection does not exist."}, Answering(DialogResult.OK, Sub() Click(frm, "btnUnMapDrive")))
        Done(frm)
    End Sub

    <Fact>
    Public Sub ConnectAllMapsEveryRowAndGoesOnPastAFailure()
        Dim frm = StartForm("X:", "Y:", "Z:")
        ' Only row 1 gets a bad address. The single message and the X: and Z: lines show Connect
        ' all goes on after a failure, and the status still reads successful.
        Grid(frm).Rows(1).Cells("Shared Drive Address").Value = "server"
        Dim messages = Answering(DialogResult.OK, Sub() Click(frm, "btnNetConnect"))
        Assert.Equal({"Cannot map drive!" & vbLf & "Error: The network name cannot be found."}, messages)
        Assert.Equal({"X:|\\server\share1|user1|0", "Z:|\\server\share3|user3|0"}, Connections())
        Assert.Equal("Drive connections successful", Status(frm))
        Done(frm)
    End Sub

    <Fact>
    Public Sub DisconnectAllCancelsTheConnectionsOfTheGridsDrives()
        Dim frm = StartForm("X:", "Y:")
        ' W: is not in the grid. Disconnect all cancels only by the grid's local names, so the W:
        ' line survives.
        File.WriteAllLines(velriLin.mpr.ConnectionFile, {"X:|\\server\share1|u|0", "W:|\\other\share|u|0", "Y:|\\server\share2|u|0"})
        Click(frm, "btnNetDisConnect")
        Assert.Equal("Drive disconnections successful", Status(frm))
        Assert.Equal({"W:|\\other\share|u|0"}, Connections())
        Done(frm)
    End Sub

    <Fact>
    Public Sub DialogsMenuShowsTheConnections()
        Dim frm = StartForm("X:")
        Click(frm, "btnMapDrive")
        For Each item In {"Show 'Drive connection'", "Show 'Drive Disconnection'"}
            ' Both menu items reach ShowConnections, which lists each connection as "local
            ' remote".
            Assert.Equal({"X: \\server\share1"}, Answering(DialogResult.OK, Sub() Menu(frm, "Dialogs", item).PerformClick()))
        Next
        Done(frm)
    End Sub

    <Fact>
    Public Sub DonateShowsTheBoxAndOpensThePayPalPage()
        Dim frm = StartForm()
        Menu(frm, "Donate").PerformClick()
        Assert.True(Find(Of GroupBox)(frm, "grpPaypal").Visible)
        ' A browser of that name that notes the address it is asked to open.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "velriLin.browser")).FullName
        Dim opened = Path.Combine(folder, "opened.txt")
        File.Delete(opened)
        File.WriteAllText(Path.Combine(folder, "IExplore.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & ".part && mv " & opened & ".part " & opened & vbLf)
        ' chmod and the ':' separator in PATH assume a Unix-like system running the tests.
        Process.Start("chmod", "+x " & Path.Combine(folder, "IExplore.exe")).WaitForExit()
        Dim searchPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & searchPath)
        Try
            Click(frm, "btnPaypal")
        Finally
            ' PATH is restored even when the click throws, so no later test finds the fake
            ' browser.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
        ' The browser is started as a separate process, so the test waits up to five seconds for
        ' its file.
        Dim waited = Stopwatch.StartNew()
        While Not File.Exists(opened) AndAlso waited.ElapsedMilliseconds < 5000
            Threading.Thread.Sleep(50)
        End While
        ' Only the start of the address is checked.
        Assert.StartsWith("https://www.paypal.com/cgi-bin/webscr", File.ReadAllText(opened))
        Click(frm, "btnCloseDonation")
        Assert.False(Find(Of GroupBox)(frm, "grpPaypal").Visible)
        Done(frm)
    End Sub
End Class
