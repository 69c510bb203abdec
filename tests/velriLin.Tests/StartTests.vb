' Tests the program's start-up, its XML and INI helpers, password encryption and its exit. Form
' tests build the main form in this process with StartFormWith and free it with Done. The
' missing-INI and exit tests instead copy the built program into a temporary folder, run it under
' mono and steer it with xdotool. Xdotool runs one command with a 30 s limit, and PressUntil
' repeats a key through it until a condition holds. Settings go in as INI text and are checked by
' reading the files back.
Imports System.Xml

''' <summary>
''' Jobs 1-3: start, a missing INI file and exit, with the settings, list and password rules.
''' </summary>
<Collection("ui")>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheSplashCreatesTheListAndReadsTheSettings()
        Dim splashShown = False
        ' Polls every 100 ms while the form starts, because the splash can be gone before
        ' StartFormWith returns; OrElse keeps the flag true once it is set.
        Dim watch As New Timer With {.Interval = 100}
        AddHandler watch.Tick, Sub() splashShown = splashShown OrElse Application.OpenForms.OfType(Of velriLin.frm_SplashScreen).Any()
        watch.Start()
        ' Nothing for drives writes no XML file, so the program must create one itself, and its
        ' empty root is checked below.
        Dim frm = StartFormWith("[General]" & vbLf & "UseGenericPassword=True" & vbLf & "GenericPassword=" & velriLin.cls_Encypt.EncryptText("gen") & vbLf & "AutosizeColumns=True", Nothing)
        watch.Dispose()
        Assert.True(splashShown)
        Assert.Matches("^WelsaTro - Version  \d+\.\d+\.\d+$", frm.Text)
        Assert.Equal("<MapDrives />", XDocumentRoot())
        Assert.Equal(0, Grid(frm).RowCount)
        ' With an empty list, the ID offered for the next record is 1.
        Assert.Equal("1", GetText(frm, "txtID"))
        Assert.Equal("Ready to add a new share drive", Status(frm))
        Assert.True(Menu(frm, "Options", "Use generic Password").Checked)
        Assert.True(Menu(frm, "Options", "Auto size columns").Checked)
        Assert.True(Find(Of TextBox)(frm, "txtGenPassword").Enabled)
        Assert.Equal("gen", GetText(frm, "txtGenPassword"))
        Done(frm)
        ' Settings missing from the INI file are off, and the list is still shown.
        frm = StartFormWith("[General]" & vbLf, "X:")
        Assert.False(Menu(frm, "Options", "Use generic Password").Checked)
        Assert.Equal(1, Grid(frm).RowCount)
        Assert.Matches("Version", frm.Text)
        Done(frm)
    End Sub

    ''' <summary>
    ''' Returns the root element as markup, so one assertion compares the whole saved tree.
    ''' </summary>
    Private Shared Function XDocumentRoot() As String
        Dim doc As New XmlDocument()
        doc.Load(XmlFile)
        Return doc.DocumentElement.OuterXml
    End Function

    <Fact>
    Public Sub CheckXMLRefusesAMissingOrBrokenFile()
        Dim doc As XmlDocument = Nothing
        Dim file = Path.Combine(Path.GetTempPath(), "velriLin.check.xml")
        ' Deleting first keeps a file from an earlier run from being read; doc starts as Nothing,
        ' and the NotNull check shows CheckXML fills it even when the file is absent.
        IO.File.Delete(file)
        Assert.False(velriLin.mdl_XMLmanipulation.CheckXML(doc, file))
        Assert.NotNull(doc)
        ' A bare & makes the XML not well-formed, and CheckXML must report False for it.
        IO.File.WriteAllText(file, "<MapDrives><MapDrive Description=""A & B"" /></MapDrives>")
        Assert.False(velriLin.mdl_XMLmanipulation.CheckXML(doc, file))
        IO.File.WriteAllText(file, "<MapDrives><MapDrive ID=""1"" /></MapDrives>")
        Assert.True(velriLin.mdl_XMLmanipulation.CheckXML(doc, file))
        Assert.Equal("1", doc.SelectSingleNode("/MapDrives/MapDrive/@ID").Value)
    End Sub

    <Fact>
    Public Sub IniKeysAreReadAndWrittenInTheirSection()
        Dim ini = Path.Combine(Path.GetTempPath(), "velriLin.rules.ini")
        ' The section and key differ in case from the lookup and the value has spaces around =, so
        ' matching ignores case and the value is trimmed.
        File.WriteAllText(ini, "[Other]" & vbLf & "Key=1" & vbLf & vbLf & "[general]" & vbLf & "usegenericpassword = yes" & vbLf)
        Dim values(1) As String
        velriLin.mdl_Selfmade.SucheKeyInSYSDirect("General", "UseGenericPassword", values, ini)
        Assert.Equal("yes", values(1))
        ' The key exists only under [general], so asking under Other yields an empty string.
        velriLin.mdl_Selfmade.SucheKeyInSYSDirect("Other", "UseGenericPassword", values, ini)
        Assert.Equal("", values(1))
        velriLin.mdl_Selfmade.PutKeyInSYSDirect("General", "UseGenericPassword", "True", ini)
        velriLin.mdl_Selfmade.PutKeyInSYSDirect("Other", "Extra", "2", ini)
        velriLin.mdl_Selfmade.PutKeyInSYSDirect("New", "A", "b=c", ini)
        ' An existing key is rewritten in place with the caller's casing, a new key goes at the
        ' end of its section before the blank line, and an unknown section is appended at the end
        ' of the file.
        Assert.Equal({"[Other]", "Key=1", "Extra=2", "", "[general]", "UseGenericPassword=True", "[New]", "A=b=c"}, File.ReadAllLines(ini))
        ' The value keeps its inner =, so reading splits only at the first one.
        velriLin.mdl_Selfmade.SucheKeyInSYSDirect("New", "A", values, ini)
        Assert.Equal("b=c", values(1))
    End Sub

    <Fact>
    Public Sub PasswordsAreEncryptedReversibly()
        Dim secret = velriLin.cls_Encypt.EncryptText("pässwort & <more>")
        Assert.DoesNotContain("pässwort", secret)
        ' Only base64 characters may appear in the encrypted text.
        Assert.Matches("^[A-Za-z0-9+/=]+$", secret)
        Assert.Equal("pässwort & <more>", velriLin.cls_Encypt.DecryptText(secret))
        Assert.Equal("", velriLin.cls_Encypt.DecryptText(""))
    End Sub

    ''' <summary>
    ''' Starts a copy of the built program in its own folder, under this display, since it ends
    ''' with End.
    ''' </summary>
    Private Shared Function Launch(folder As String, settings As String) As Process
        ' Wiping the folder keeps INI or XML files from earlier runs from changing what the
        ' program sees.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        ' Copies every file starting with velriLin.exe plus the System.*.dll libraries next to it.
        For Each file In Directory.GetFiles(Home, "velriLin.exe*").Concat(Directory.GetFiles(Home, "System.*.dll"))
            IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        ' Nothing leaves the INI out, which drives the program down its missing-settings path.
        If settings IsNot Nothing Then IO.File.WriteAllText(Path.Combine(folder, "NetworkDrives.ini"), settings)
        Return Process.Start(New ProcessStartInfo("mono", "velriLin.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
    End Function

    Private Shared Function Xdotool(arguments As String) As String
        Dim run = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Reading output asynchronously before waiting keeps a full pipe from stalling
        ' WaitForExit; the process is killed after 30 s.
        Dim output = run.StandardOutput.ReadToEndAsync()
        If Not run.WaitForExit(30000) Then run.Kill()
        Return output.Result.Trim()
    End Function

    ''' <summary>
    ''' Presses key every half second until the condition holds, for at most 30 s.
    ''' </summary>
    Private Shared Function PressUntil(key As String, condition As Func(Of Boolean)) As Boolean
        Dim waited = Stopwatch.StartNew()
        ' The condition is tested before each press, so no key is sent once it holds.
        While Not condition() AndAlso waited.ElapsedMilliseconds < 30000
            Xdotool("key " & key)
            Threading.Thread.Sleep(500)
        End While
        Return condition()
    End Function

    <Fact>
    Public Sub MissingIniShowsTheMessageThenThePickerAndEndsWhenNoneIsChosen()
        Dim folder = Path.Combine(Path.GetTempPath(), "velriLin.noini")
        Dim program = Launch(folder, Nothing)
        Try
            ' Return closes the message, then the INI picker comes up; Escape cancels it.
            Assert.True(PressUntil("Return", Function() Xdotool("search --name Steuerdatei") <> ""))
            Assert.True(PressUntil("Escape", Function() program.HasExited))
            ' With no file chosen, the program ends without writing an INI, but it has already
            ' created the XML.
            Assert.False(File.Exists(Path.Combine(folder, "NetworkDrives.ini")))
            Assert.True(File.Exists(Path.Combine(folder, "NetworkDrives.xml")))
        Finally
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ExitWritesTheSettingsBackAndEndsTheProgram()
        Dim folder = Path.Combine(Path.GetTempPath(), "velriLin.exit")
        Dim program = Launch(folder, "[General]" & vbLf & "UseGenericPassword = true" & vbLf & "GenericPassword=" & velriLin.cls_Encypt.EncryptText("gen") & vbLf & "AutosizeColumns=False" & vbLf)
        Try
            ' --sync blocks until the window exists.
            Dim window = Xdotool("search --sync --name ""WelsaTro - Version""")
            ' getwindowgeometry --shell prints KEY=value lines, read here into a map holding WIDTH
            ' and HEIGHT.
            Dim size = Xdotool("getwindowgeometry --shell " & window).Split({vbLf}, StringSplitOptions.None).ToDictionary(Function(l) l.Split("="c)(0), Function(l) CInt(l.Split("="c)(1)))
            ' The Exit button sits 28 and 53 form units from the right and bottom of a 632 wide form.
            Dim scale = size("WIDTH") / 632
            Xdotool(String.Format("mousemove --window {0} {1} {2} click 1", window, CInt(size("WIDTH") - 28 * scale), CInt(size("HEIGHT") - 53 * scale)))
            Assert.True(program.WaitForExit(15000))
            Dim settings = File.ReadAllLines(Path.Combine(folder, "NetworkDrives.ini"))
            ' The spaced, lower-case setting comes back as UseGenericPassword=True.
            Assert.Equal({"[General]", "UseGenericPassword=True", "AutosizeColumns=False"}, settings.Where(Function(l) Not l.StartsWith("GenericPassword=")))
            ' Substring(16) skips "GenericPassword=", and the password is checked by decrypting
            ' it.
            Assert.Equal("gen", velriLin.cls_Encypt.DecryptText(settings.Single(Function(l) l.StartsWith("GenericPassword=")).Substring(16)))
        Finally
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub
End Class
