Imports System.Reflection

''' <summary>
''' Drives frm_NetworkDrives in this process, in the program's folder, where it keeps its files.
''' </summary>
Module Ui
    Public ReadOnly Home As String = velriLin.mdl_NetworkDrives.GetHOMEPath()
    Public ReadOnly XmlFile As String = Path.Combine(Home, "NetworkDrives.xml")
    Public ReadOnly IniFile As String = Path.Combine(Home, "NetworkDrives.ini")
    Public Const DefaultIni As String = "[General]" & vbLf & "UseGenericPassword=False" & vbLf & "GenericPassword=" & vbLf & "AutosizeColumns=False" & vbLf

    Private Guard As Timer
    Private Answer As DialogResult
    Private OnDialog As Action(Of Form)
    Private ReadOnly Seen As New List(Of String)

    ''' <summary>
    ''' Stores, as the program does, one record a drive letter, IDs 1, 2, ... with password "pw" & ID.
    ''' </summary>
    Public Sub WriteRecords(ParamArray drives As String())
        Dim doc As New Xml.XmlDocument()
        velriLin.mdl_XMLmanipulation.CreateXML(doc, XmlFile)
        For i = 1 To drives.Length
            velriLin.mdl_Global.MapRec = New velriLin.mdl_Global.MappingRecord With {.ID = CStr(i), .Description = "Share " & i,
                .Username = "user" & i, .Password = velriLin.cls_Encypt.EncryptText("pw" & i), .MapDrive = drives(i - 1),
                .SharedDriveAddr = "\\server\share" & i, .Persistant = "False", .PromptForCred = "False", .Force = "True", .SaveCred = "False"}
            velriLin.mdl_XMLmanipulation.InsertXML(doc, XmlFile)
        Next
    End Sub

    ''' <summary>
    ''' Starts the main form on the given list (Nothing: no file) and default settings, as the
    ''' program does, with no connection; dialogs that open are answered from then on.
    ''' </summary>
    Public Function StartForm(ParamArray drives As String()) As velriLin.frm_NetworkDrives
        Return StartFormWith(DefaultIni, drives)
    End Function

    Public Function StartFormWith(settings As String, ParamArray drives As String()) As velriLin.frm_NetworkDrives
        File.WriteAllText(IniFile, settings)
        File.Delete(XmlFile)
        If drives IsNot Nothing Then WriteRecords(drives)
        File.Delete(velriLin.mpr.ConnectionFile)
        Seen.Clear()
        Answer = DialogResult.OK
        Guard = New Timer With {.Interval = 100}
        AddHandler Guard.Tick, Sub() AnswerDialogs()
        Guard.Start()
        Dim frm As New velriLin.frm_NetworkDrives()
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Disposes the form without closing it, since every close ends the process; no dialog may
    ''' have come up outside Answering.
    ''' </summary>
    Public Sub Done(frm As Form)
        frm.Hide()
        frm.Dispose()
        Guard.Dispose()
        Assert.Empty(Seen)
    End Sub

    Public Function Find(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Public Sub Click(frm As Form, name As String)
        Find(Of Button)(frm, name).PerformClick()
    End Sub

    Public Sub SetText(frm As Form, name As String, text As String)
        Find(Of Control)(frm, name).Text = text
    End Sub

    Public Function GetText(frm As Form, name As String) As String
        Return Find(Of Control)(frm, name).Text
    End Function

    Public Function Status(frm As Form) As String
        Return Find(Of StatusBar)(frm, "conStatusBar").Panels(0).Text
    End Function

    Public Function Grid(frm As Form) As DataGridView
        Return Find(Of DataGridView)(frm, "dtgRecords")
    End Function

    Public Function Menu(frm As Form, ParamArray path As String()) As MenuItem
        Dim items As Menu.MenuItemCollection = frm.Menu.MenuItems
        Dim item As MenuItem = Nothing
        For Each caption In path
            item = items.Cast(Of MenuItem).First(Function(m) m.Text = caption)
            items = item.MenuItems
        Next
        Return item
    End Function

    Public Function AllControls(parent As Control) As List(Of Control)
        Dim all = parent.Controls.Cast(Of Control).ToList()
        Return all.Concat(all.SelectMany(Function(c) AllControls(c))).ToList()
    End Function

    ''' <summary>
    ''' Clicks the dialog's button of that caption.
    ''' </summary>
    Public Sub Press(dialog As Form, caption As String)
        AllControls(dialog).OfType(Of Button).First(Function(b) b.Text = caption).PerformClick()
    End Sub

    Public Sub Raise(control As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' Answers each open dialog: a message box with Answer, any other dialog through OnDialog, or
    ''' with Cancel; it notes the texts of those it closes.
    ''' </summary>
    Private Sub AnswerDialogs()
        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not TypeOf f Is velriLin.frm_SplashScreen).ToList()
            Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Seen.Add(CStr(text.GetValue(dialog)))
                dialog.DialogResult = Answer
            ElseIf OnDialog IsNot Nothing Then
                OnDialog(dialog)
            Else
                Seen.Add(dialog.Text)
                dialog.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs action, answering its message boxes with answer and other dialogs through onDialog;
    ''' returns the texts of the dialogs closed.
    ''' </summary>
    Public Function Answering(answer As DialogResult, action As Action, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        Ui.Answer = answer
        Ui.OnDialog = onDialog
        Seen.Clear()
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub() AnswerDialogs()
        Guard?.Stop()
        tmr.Start()
        Try
            action()
        Finally
            tmr.Dispose()
            Guard?.Start()
            Ui.Answer = DialogResult.OK
            Ui.OnDialog = Nothing
        End Try
        Dim texts = Seen.ToList()
        Seen.Clear()
        Return texts
    End Function
End Module
