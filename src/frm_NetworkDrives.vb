' Keeps a list of network drive mappings as attributes of MapDrive elements under a MapDrives root
' in an XML file, shows them in a read-only grid, and maps or unmaps drives through NetworkDrive
' objects. Load resolves the home path, makes sure the XML and INI files exist, reads three
' settings from the INI file, then builds the ten grid columns before filling rows from the XML,
' an order LoadMappingData relies on because it writes cells by index. Selecting a row copies it
' into the edit boxes through GetExistingDataFromGrid, and Save validates those boxes, writes the
' row, rewrites the XML file and rebuilds the grid from it. btnAdd.Enabled works as the mode flag
' shared by Save, Delete and the drive check: False means a new record is being entered, True
' means the selected record is being edited. Passwords stay encrypted in grid cells, XML and INI,
' and are decrypted only into the password boxes. Closing the form writes the settings and ends
' the process.
Imports velriLin.aejw.Network
Imports System.Xml
Imports velriLin.cls_XmlHelper
Imports velriLin.mdl_Global
Imports velriLin.mdl_XMLmanipulation


Public Class frm_NetworkDrives

    ''' <summary>
    ''' Highest ID in the grid plus one, computed by AddNewMappingRecord and lowered again when an
    ''' add is cancelled; saving takes the ID from txtID, not from this field.
    ''' </summary>
    Private RecordID As Integer = 0
    ''' <summary>
    ''' ID of the record last copied into the edit boxes, set by GetExistingDataFromGrid and after a
    ''' new row is added.
    ''' </summary>
    Private SelectedRecordID As Integer
    ''' <summary>
    ''' XML document shared by LoadMappingData, SaveMappingData_to_XMLfile and btnDelete_Click;
    ''' SaveMappingData_to_XMLfile replaces it with a new instance on every save.
    ''' </summary>
    Private doc As XmlDocument
    ''' <summary>
    ''' Full path of NetworkDrives.xml, set once in Load and used for every read and save of the
    ''' mapping data.
    ''' </summary>
    Private xmlFile As String

#Region "... Program Initialization ..."

    '=======================================================================================
    '= Program starts here
    '=======================================================================================
    Private Sub frm_NetworkDrives_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The Catch below is empty, so any exception here skips the remaining startup steps
        ' without a message and the form opens with whatever was set up so far.
        Try
            '... Initiate PATH global variables with SOURCE or BIN path 
            mdl_NetworkDrives.DevEnviron = mdl_NetworkDrives.IsInIDE()
            mdl_NetworkDrives.BINPath = mdl_NetworkDrives.GetStartupPath()
            If mdl_NetworkDrives.DevEnviron = True Then
                ' In the IDE the home path is everything before "\SOURCE\": for BINPath
                ' "C:\Proj\SOURCE\bin\Debug", InStr returns 8, so Left keeps 7 characters,
                ' "C:\Proj". Without "\SOURCE\" InStr returns 0, Left gets length -1 and throws,
                ' which ends startup through the empty Catch.
                mdl_NetworkDrives.HOMEPath = Strings.Left(mdl_NetworkDrives.BINPath, InStr(mdl_NetworkDrives.BINPath, "\SOURCE\") - 1)
            Else
                ' Outside the IDE the home path comes from GetHOMEPath instead of being cut from
                ' the binary path.
                mdl_NetworkDrives.HOMEPath = mdl_NetworkDrives.GetHOMEPath()
            End If

            '... Display splash screen if program runs as "binary executable"
            Dim frmSplash As frm_SplashScreen
            ' ShowDialog blocks until the splash form closes, so the rest of startup waits for it;
            ' in the IDE it is skipped.
            If mdl_NetworkDrives.DevEnviron = False Then
                frmSplash = New frm_SplashScreen()
                frmSplash.ShowDialog()
            End If

            '... Set XML and INI file
            xmlFile = mdl_NetworkDrives.GetHOMEPath() & IO.Path.DirectorySeparatorChar & "NetworkDrives.xml"
            ' Both file paths are built from GetHOMEPath() directly, not from HOMEPath, so in the
            ' IDE they do not follow the path cut at the SOURCE folder.
            mdl_Selfmade.INIfile = mdl_NetworkDrives.GetHOMEPath() & IO.Path.DirectorySeparatorChar & "NetworkDrives.ini"

            '... Create XML file with empty XML string and write XML with data to file           
            If mdl_XMLmanipulation.CheckXML(doc, xmlFile) = False Then
                ' When CheckXML reports False, a new document is created and written to xmlFile so
                ' the later load has a file to read.
                doc = cls_XmlHelper.CreateXmlDocument()
                CreateXML(doc, xmlFile)
            End If

            '... Check for existing INI file (just because the next step consists of an calling an error message...
            If System.IO.File.Exists(mdl_Selfmade.INIfile) = False Then
                ' Without an INI file the user is asked to pick one; if the chosen path still does
                ' not exist, End stops the program at once.
                mdl_Selfmade.msg = "Die Steuerdatei (NetworkDrives.INI) konnte nicht im Stammverzeichnis gefunden werden. Bitte wählen Sie eine Steuerdatei aus."
                MessageBox.Show(Me, mdl_Selfmade.msg)
                Dim myIniObject As New cls_SelfmadeClass()
                mdl_Selfmade.INIfile = myIniObject.GetINIFileName("", "INI")
                If System.IO.File.Exists(mdl_Selfmade.INIfile) = False Then
                    End
                End If
            End If

            '... Set global debug variable
            If IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & IO.Path.DirectorySeparatorChar & mdl_Selfmade.DebugOutputFile) Then
                ' Debug output is switched on only by the presence of the marker file in the
                ' user's temp folder; its content is not read.
                mdl_Selfmade.DebugOutputOn = True
            Else
                mdl_Selfmade.DebugOutputOn = False
            End If

            '... Retrieve current entry 
            mdl_Selfmade.SucheKeyInSYSDirect("General", "UseGenericPassword", mdl_Selfmade.SuchKeyValue, mdl_Selfmade.INIfile)
            ' SuchKeyValue(1) holds the value; btnExit_Click writes these keys as "True"/"False"
            ' with CStr, which CBool reads back. A missing or empty key is off.
            mnuUseGenPassword.Checked = SuchKeyValue(1) <> "" AndAlso CBool(SuchKeyValue(1))

            ' The generic password is stored encrypted in the INI file; btnExit_Click writes it
            ' back with EncryptText, so both sides must use the same cls_Encypt pair.
            mdl_Selfmade.SucheKeyInSYSDirect("General", "GenericPassword", mdl_Selfmade.SuchKeyValue, mdl_Selfmade.INIfile)
            txtGenPassword.Text = cls_Encypt.DecryptText(SuchKeyValue(1))
            ' The generic password box and its show button are usable only while the option is
            ' checked; mnuUseGenPassword_Click keeps them in step later.
            txtGenPassword.Enabled = mnuUseGenPassword.Checked
            btnGenPasswdShow.Enabled = mnuUseGenPassword.Checked

            ' AutosizeColumns is read the same way as UseGenericPassword; LoadMappingData checks
            ' the menu item while filling rows.
            mdl_Selfmade.SucheKeyInSYSDirect("General", "AutosizeColumns", mdl_Selfmade.SuchKeyValue, mdl_Selfmade.INIfile)
            mnuAutoSizeColumns.Checked = SuchKeyValue(1) <> "" AndAlso CBool(SuchKeyValue(1))

            '... Make password invisible ....
            txtPassword.PasswordChar = "*"

            '... Load datagrid with all mapping data ....
            LoadHeaderData()
            ' Columns must exist before rows are filled, because LoadMappingData writes cells by
            ' position 0 to 9.
            LoadMappingData()

            '... Look for visible password button
            btnPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Invisible
            ' Both eye buttons start closed, matching the masked password boxes.
            btnGenPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Invisible

            '... Display current version number concatenated with application name in title bar
            mdl_Selfmade.msg = "Version  " & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart & "." & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart
            Me.Text = Me.Text & " - " & mdl_Selfmade.msg

            '... ok, show things
            Me.Show()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled and handed to btnExit_Click, which saves the settings and ends the
    ''' process with End, so the form does not stay open.
    ''' </summary>
    Private Sub frm_NetworkDrives_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        btnExit_Click(sender, e)
    End Sub

    '=======================================================================================
    '= Update the status
    '=======================================================================================
    Private Sub zUpdateStatus(ByVal psStatus As String)
        ' Refresh repaints at once so the status text shows before a long synchronous call such as
        ' a drive mapping starts.
        conStatusBar.Panels(0).Text = psStatus
        Refresh()
    End Sub

    '=======================================================================================
    '= Menu item show status connect dialog
    '=======================================================================================
    Private Sub conMenu_Dialog1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenu_Dialog1.Click
        ' A throwaway NetworkDrive object opens its connect dialog with this form as owner;
        ' nothing is read back from it.
        Dim oNet As New NetworkDrive
        oNet.ShowConnectDialog(Me)
        oNet = Nothing
    End Sub

    '=======================================================================================
    '= Menu item show status disconnect dialog
    '=======================================================================================
    Private Sub conMenu_Dialog2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenu_Dialog2.Click
        Dim oNet As New NetworkDrive
        oNet.ShowDisconnectDialog(Me)
        oNet = Nothing
    End Sub

    '=======================================================================================
    '= Make passwords visible
    '=======================================================================================
    Private Sub btnPasswdShow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPasswdShow.MouseDown, btnGenPasswdShow.MouseDown
        ' One handler serves both eye buttons and tells them apart by control name through late
        ' binding; any name other than btnPasswdShow is handled as the generic password button.
        If sender.name = "btnPasswdShow" Then
            btnPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Visible
            ' The empty string converts to the null character, and a PasswordChar of null shows
            ' the text unmasked while the button is held.
            txtPassword.PasswordChar = ""
        Else
            btnGenPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Visible
            txtGenPassword.PasswordChar = ""
        End If
        FA_DoEvents()
    End Sub

    ''' <summary>
    ''' Releasing the mouse masks the box again, so a password is shown only while the button is
    ''' pressed.
    ''' </summary>
    Private Sub btnPasswdShow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPasswdShow.MouseUp, btnGenPasswdShow.MouseUp
        If sender.name = "btnPasswdShow" Then
            btnPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Invisible
            txtPassword.PasswordChar = "*"
        Else
            btnGenPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Invisible
            txtGenPassword.PasswordChar = "*"
        End If
        FA_DoEvents()
    End Sub

    ''' <summary>
    ''' Writes the three INI settings, with the generic password encrypted, and then End stops the
    ''' process; FormClosing also comes here, so closing always saves them.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Key names and value formats must match those read in frm_NetworkDrives_Load.
        PutKeyInSYSDirect("General", "UseGenericPassword", CStr(mnuUseGenPassword.Checked), INIfile)
        PutKeyInSYSDirect("General", "GenericPassword", cls_Encypt.EncryptText(txtGenPassword.Text), INIfile)
        PutKeyInSYSDirect("General", "AutosizeColumns", CStr(mnuAutoSizeColumns.Checked), INIfile)
        End
    End Sub

#End Region


#Region "... Manuel action buttons ..."

    '=======================================================================================
    '= Simple drive map button -> connects the defined share drive
    '=======================================================================================
    Private Sub btnMapDrive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapDrive.Click
        ' The mapping uses the current edit boxes, not the grid row; btnNetConnect_Click relies on
        ' the selection change having copied the row into those boxes first.
        Dim oNet As New NetworkDrive
        zUpdateStatus("Mapping drive...")
        Try
            'Set properties            
            oNet.Force = conForce.Checked
            oNet.Persistent = conPersistent.Checked
            oNet.LocalDrive = txtDrive.Text
            oNet.PromptForCredentials = conPromptForCred.Checked
            oNet.ShareName = txtAddress.Text
            oNet.SaveCredentials = conSaveCred.Checked

            'connect to drive
            If (mnuUseGenPassword.Checked = True) And txtGenPassword.Text.Length > 0 Then txtPassword.Text = txtGenPassword.Text
            ' The generic password, when enabled and not empty, has just overwritten the password
            ' box. The overload follows which boxes are filled: neither gives MapDrive(), password
            ' only (username "", password "x") gives MapDrive("x"), and any username gives
            ' MapDrive(username, password).
            If txtPassword.Text = "" AndAlso txtUsername.Text = "" Then
                oNet.MapDrive()
            ElseIf txtUsername.Text = "" Then
                oNet.MapDrive(txtPassword.Text)
            Else
                oNet.MapDrive(txtUsername.Text, txtPassword.Text)
            End If
            zUpdateStatus("Drive map successful")
        Catch ex As Exception
            ' Each failure shows its own message box, also when called repeatedly from
            ' btnNetConnect_Click.
            zUpdateStatus("Cannot map drive! - " & ex.Message)
            MessageBox.Show(Me, "Cannot map drive!" & vbLf & "Error: " & ex.Message)
        End Try
        oNet = Nothing
    End Sub

    '=======================================================================================
    '= Drive unmap button
    '=======================================================================================
    Private Sub btnUnMapDrive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnMapDrive.Click
        ' Unmapping uses only the local drive letter and the Force flag; share, credentials and
        ' persistence are ignored.
        Dim oNet As New NetworkDrive
        zUpdateStatus("Unmapping drive...")
        Try
            'Set properties
            oNet.Force = conForce.Checked
            oNet.LocalDrive = txtDrive.Text

            ' now unmap the network drive
            oNet.UnMapDrive()

            zUpdateStatus("Drive unmap successful")
        Catch ex As Exception
            zUpdateStatus("Cannot unmap drive! - " & ex.Message)
            MessageBox.Show(Me, "Cannot unmap drive!" & vbLf & "Error: " & ex.Message)
        End Try
        oNet = Nothing
    End Sub

#End Region


#Region "... Networkdrive data manipulation ..."

    ''' <summary>
    ''' Rebuilds the ten grid columns. Their names are used by Cells("...") in
    ''' GetExistingDataFromGrid, btnSave_Click and btnNetDisConnect_Click, and their order by the
    ''' index writes in LoadMappingData and the ID read at Cells(0) in AddNewMappingRecord, so
    ''' renaming or reordering must change those places too. Rows and columns are cleared first, so
    ''' every call leaves an empty grid that LoadMappingData has to fill again.
    ''' </summary>
    Private Sub LoadHeaderData()
        Dim dgtColumnID As New DataGridViewColumn
        Dim dgtColumnDesc As New DataGridViewColumn
        Dim dgtColumnUID As New DataGridViewColumn
        Dim dgtColumnPWD As New DataGridViewColumn
        Dim dgtColumnMapDrive As New DataGridViewColumn
        Dim dgtColumnShareAddr As New DataGridViewColumn
        Dim dgtColumnPersist As New DataGridViewColumn
        Dim dgtColumnPromptCred As New DataGridViewColumn
        Dim dgtColumnForce As New DataGridViewColumn
        Dim dgtColumnSaveCred As New DataGridViewColumn

        ' Definition self defined column type
        dgtColumnID.Name = "ID"
        ' LoadMappingData stores the XML strings in these cells, including the Boolean columns'
        ' "True"/"False"; readers convert with CInt and CBool, so string and typed values both
        ' work.
        dgtColumnID.ValueType = GetType(Integer)      'Data type Integer 
        dgtColumnID.HeaderText = "ID"
        dgtColumnID.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnID.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnDesc.Name = "Description"
        dgtColumnDesc.ValueType = GetType(String)
        dgtColumnDesc.HeaderText = "Description"
        dgtColumnDesc.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnDesc.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnUID.Name = "Username"
        dgtColumnUID.ValueType = GetType(String)
        dgtColumnUID.HeaderText = "Username"
        dgtColumnUID.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnUID.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnPWD.Name = "Password"
        dgtColumnPWD.ValueType = GetType(String)
        dgtColumnPWD.HeaderText = "Password"
        dgtColumnPWD.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnPWD.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnMapDrive.Name = "Map Drive"
        dgtColumnMapDrive.ValueType = GetType(String)
        dgtColumnMapDrive.HeaderText = "Map Drive"
        dgtColumnMapDrive.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnMapDrive.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnShareAddr.Name = "Shared Drive Address"
        dgtColumnShareAddr.ValueType = GetType(String)
        dgtColumnShareAddr.HeaderText = "Shared Drive Address"
        dgtColumnShareAddr.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnShareAddr.CellTemplate = New DataGridViewTextBoxCell()

        ' The spelling "Persistant" is also the cell name used by Save and
        ' GetExistingDataFromGrid, so all of them must change together.
        dgtColumnPersist.Name = "Persistant"
        dgtColumnPersist.ValueType = GetType(Boolean)
        dgtColumnPersist.HeaderText = "Persistant"
        dgtColumnPersist.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnPersist.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnPromptCred.Name = "Prompt for Credentials"
        dgtColumnPromptCred.ValueType = GetType(Boolean)
        dgtColumnPromptCred.HeaderText = "Prompt for Credentials"
        dgtColumnPromptCred.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnPromptCred.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnForce.Name = "Force"
        dgtColumnForce.ValueType = GetType(Boolean)
        dgtColumnForce.HeaderText = "Force"
        dgtColumnForce.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnForce.CellTemplate = New DataGridViewTextBoxCell()

        dgtColumnSaveCred.Name = "Save Credentials"
        dgtColumnSaveCred.ValueType = GetType(Boolean)
        dgtColumnSaveCred.HeaderText = "Save Credentials"
        dgtColumnSaveCred.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        dgtColumnSaveCred.CellTemplate = New DataGridViewTextBoxCell()

        '... Clear datagrid and load again
        dtgRecords.Rows.Clear()
        ' Columns are cleared as well as rows, so LoadHeaderData can run again after a reload
        ' without doubling the columns.
        dtgRecords.Columns.Clear()

        ' Add columns to datagrid
        With dtgRecords
            .Columns.Add(dgtColumnID)
            .Columns.Add(dgtColumnDesc)
            .Columns.Add(dgtColumnUID)
            .Columns.Add(dgtColumnPWD)
            .Columns.Add(dgtColumnMapDrive)
            .Columns.Add(dgtColumnShareAddr)
            .Columns.Add(dgtColumnPersist)
            .Columns.Add(dgtColumnPromptCred)
            .Columns.Add(dgtColumnForce)
            .Columns.Add(dgtColumnSaveCred)
            ' The grid is display only: edits go through the boxes, and rows are added or removed
            ' only by Save, Delete and LoadMappingData.
            .ReadOnly = True
            .MultiSelect = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
        End With
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Switches the form into add mode with the next free ID.
        AddNewMappingRecord()
    End Sub

    ''' <summary>
    ''' Validation runs box by box; the first failure shows a message, focuses that box and exits
    ''' without touching the grid or the file.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        '... try to validate and save record
        Try
            '... Before actual save check 
            If Not IsNumeric(txtID.Text) Then
                MessageBox.Show("Please enter a ID", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtID.Focus()
                Exit Sub
            End If
            If Trim(txtDescription.Text) = "" Then
                MessageBox.Show("Please enter a valid Description", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtDescription.Focus()
                Exit Sub
            End If
            If Trim(txtUsername.Text) = "" Then
                MessageBox.Show("Please enter a Username", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtUsername.Focus()
                Exit Sub
            End If
            If Trim(txtPassword.Text) = "" Then
                MessageBox.Show("Please enter a Password", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPassword.Focus()
                Exit Sub
            End If
            ' In add mode every mounted drive letter is checked; in edit mode a match is ignored
            ' when the entry equals the selected row's own Map Drive ignoring case. With an empty
            ' drive box InStr finds the empty string at position 1 in every drive name, so in add
            ' mode the "already in use" message appears before the format check below.
            Dim myAllDrives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
            For idx As Integer = 0 To UBound(myAllDrives)
                ' DriveInfo names look like "X:\", so an entry "x:", upper-cased to "X:", matches
                ' a drive letter that is already mounted; a stored record's own drive, mounted by
                ' its mapping, is not in use by another.
                If InStr(myAllDrives(idx).ToString, txtDrive.Text.Trim.ToUpper) > 0 AndAlso (btnAdd.Enabled = False OrElse StrComp(txtDrive.Text.Trim, dtgRecords.SelectedRows(0).Cells("Map Drive").Value, CompareMethod.Text) <> 0) Then
                    MessageBox.Show("The entered Map Drive is already in use.", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtDrive.Focus()
                    Exit Sub
                End If
            Next
            ' The trimmed entry must be exactly a letter position plus colon: "Z:" passes, while
            ' "Z:\" fails on length and "ZZ" fails because the second character is not ":". Or
            ' evaluates all three parts, which is fine here since Mid on an empty string returns
            ' "".
            If Trim(txtDrive.Text) = "" Or txtDrive.Text.Trim.Length <> 2 Or Mid(txtDrive.Text.Trim, 2) <> ":" Then
                MessageBox.Show("Please enter a valid Map Drive", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtDrive.Focus()
                Exit Sub
            End If
            ' The address must begin with two backslashes, the form of a share path such as
            ' \\server\share.
            If Trim(txtAddress.Text) = "" Or Strings.Left(txtAddress.Text, 2) <> "\\" Then
                MessageBox.Show("Please enter a Shared Drive", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtAddress.Focus()
                Exit Sub
            End If

            '... Add or update record IF validation was positive
            If btnAdd.Enabled = False Then
                '... add entry
                btnAdd.Enabled = True
                ' In add mode the password goes into the grid encrypted and the check boxes as
                ' "True"/"False" strings, the same form LoadMappingData writes from the XML.
                dtgRecords.Rows.Add(txtID.Text, txtDescription.Text, txtUsername.Text, cls_Encypt.EncryptText(txtPassword.Text), _
                                    txtDrive.Text, txtAddress.Text, conPersistent.Checked.ToString, _
                                    conPromptForCred.Checked.ToString, conForce.Checked.ToString, conSaveCred.Checked.ToString)
                ' Selecting the new last row lets GetExistingDataFromGrid read it back and makes
                ' it the selected record.
                dtgRecords.Rows(dtgRecords.Rows.Count - 1).Selected = True
                ' Under Mono, adding the first row selects it before its cells are filled, which
                ' clears the boxes; read the new row back into them.
                GetExistingDataFromGrid()
                SelectedRecordID = txtID.Text
            Else
                '... Update entry
                dtgRecords.SelectedRows(0).Cells("Description").Value = txtDescription.Text
                ' In edit mode the selected row is updated in place; its ID cell is left as it
                ' was, and the Boolean cells get Boolean values that CBool reads back the same as
                ' the strings.
                dtgRecords.SelectedRows(0).Cells("Username").Value = txtUsername.Text
                dtgRecords.SelectedRows(0).Cells("Password").Value = cls_Encypt.EncryptText(txtPassword.Text)
                dtgRecords.SelectedRows(0).Cells("Map Drive").Value = txtDrive.Text
                dtgRecords.SelectedRows(0).Cells("Shared Drive Address").Value = txtAddress.Text
                dtgRecords.SelectedRows(0).Cells("Persistant").Value = conPersistent.Checked
                dtgRecords.SelectedRows(0).Cells("Prompt for Credentials").Value = conPromptForCred.Checked
                dtgRecords.SelectedRows(0).Cells("Force").Value = conForce.Checked
                dtgRecords.SelectedRows(0).Cells("Save Credentials").Value = conSaveCred.Checked
            End If

            '... Save new or update data in XML file
            SaveMappingData_to_XMLfile()

            '... reload datagrid after save with current data
            LoadHeaderData()
            ' The grid is rebuilt from the file just written, so it always shows what was saved;
            ' afterwards the first row is selected again.
            LoadMappingData()

            zUpdateStatus("Save share successful")
        Catch ex As Exception
            Debug.Print(ex.Message)
            zUpdateStatus(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Computes the next ID as the largest value in the first grid column plus one and clears the
    ''' boxes for a new record: IDs 1, 4 and 2 give 5, and an empty grid gives 1. Freed IDs below
    ''' the maximum are not reused. Setting btnAdd.Enabled to False puts Save and Delete into add
    ''' mode.
    ''' </summary>
    Public Sub AddNewMappingRecord()
        RecordID = 0 'Initialize

        '... get max. ID value and increase by 1
        For idx As Integer = 0 To dtgRecords.RowCount - 1
            If RecordID < CInt(dtgRecords.Rows(idx).Cells(0).Value) Then
                RecordID = CInt(dtgRecords.Rows(idx).Cells(0).Value)
            End If
        Next idx
        RecordID += 1 'Increase key by 1

        '... Display columns values and initialize control variable for save command
        txtID.Text = RecordID
        txtDescription.Text = ""
        txtUsername.Text = ""
        ' With the generic password enabled and not empty, the new record starts with it in the
        ' password box.
        If (mnuUseGenPassword.Checked = True) And txtGenPassword.Text.Length > 0 Then
            txtPassword.Text = txtGenPassword.Text
        Else
            txtPassword.Text = ""
        End If
        txtDrive.Text = ""
        txtAddress.Text = ""
        conPersistent.Checked = False
        conPromptForCred.Checked = False
        conForce.Checked = False
        conSaveCred.Checked = False
        ' btnAdd stays disabled until the record is saved or the add is cancelled in
        ' btnDelete_Click.
        btnAdd.Enabled = False
        btnSave.Enabled = True

        zUpdateStatus("Ready to add a new share drive")
    End Sub

    ''' <summary>
    ''' Reads every MapDrive element from the XML file into the grid, one row per node, then selects
    ''' the first row so its values appear in the boxes. With no records it switches the form into
    ''' add mode instead.
    ''' </summary>
    Private Sub LoadMappingData()
        Dim cNodeList As XmlNodeList
        Dim strXpath As String

        '... Check whether weird characters (like &) occured
        If CheckXML(doc, xmlFile) Then
            '... Display all XML data in a datagrid
            Try
                strXpath = "/MapDrives/MapDrive"
                ' The absolute path picks the MapDrive children of the MapDrives root in document
                ' order; row order in the grid follows it.
                cNodeList = doc.SelectNodes(strXpath)
                Dim arrID(0) As String
                Dim arrDescription(0) As String
                Dim arrUsername(0) As String
                Dim arrPassword(0) As String
                Dim arrMapDrive(0) As String
                Dim arrSharedDriveAddr(0) As String
                Dim arrPersistant(0) As String
                Dim arrPromptForCred(0) As String
                Dim arrForce(0) As String
                Dim arrSaveCred(0) As String
                ' The ten arrays are read by the same index idx up to cNodeList.Count - 1, so each
                ' must have one entry per node in node order.
                arrID = cls_XmlHelper.GetAttributeArray(cNodeList, "ID")
                arrDescription = cls_XmlHelper.GetAttributeArray(cNodeList, "Description")
                arrUsername = cls_XmlHelper.GetAttributeArray(cNodeList, "Username")
                arrPassword = cls_XmlHelper.GetAttributeArray(cNodeList, "Password")
                arrMapDrive = cls_XmlHelper.GetAttributeArray(cNodeList, "MapDrive")
                arrSharedDriveAddr = cls_XmlHelper.GetAttributeArray(cNodeList, "SharedDriveAddr")
                arrPersistant = cls_XmlHelper.GetAttributeArray(cNodeList, "Persistant")
                arrPromptForCred = cls_XmlHelper.GetAttributeArray(cNodeList, "PromptForCred")
                arrForce = cls_XmlHelper.GetAttributeArray(cNodeList, "Force")
                arrSaveCred = cls_XmlHelper.GetAttributeArray(cNodeList, "SaveCred")

                dtgRecords.Rows.Clear()
                ' When the ID array is Nothing the grid stays empty, and AddNewMappingRecord then
                ' finds no rows and offers ID 1.
                If Not IsNothing(arrID) Then
                    Dim rowIDX As Integer
                    For idx = 0 To cNodeList.Count - 1
                        rowIDX = dtgRecords.Rows.Add()
                        ' Row 0 is reselected on every pass; only the first pass changes the
                        ' selection, and that happens before the new row's cells are filled.
                        dtgRecords.Rows(0).Selected = True
                        dtgRecords.Rows(rowIDX).Cells(0).Value = arrID(idx)
                        dtgRecords.Rows(rowIDX).Cells(1).Value = arrDescription(idx)
                        dtgRecords.Rows(rowIDX).Cells(2).Value = arrUsername(idx)
                        '... Use generic password if configured
                        If (mnuUseGenPassword.Checked = True) And txtGenPassword.Text.Length > 0 Then
                            ' The generic password replaces each row's password in the grid only,
                            ' encrypted so that GetExistingDataFromGrid can decrypt it like a
                            ' stored one; the XML keeps the individual passwords until a record is
                            ' saved.
                            dtgRecords.Rows(rowIDX).Cells(3).Value = cls_Encypt.EncryptText(txtGenPassword.Text)
                        Else '... get individual password
                            dtgRecords.Rows(rowIDX).Cells(3).Value = arrPassword(idx)
                        End If
                        dtgRecords.Rows(rowIDX).Cells(4).Value = arrMapDrive(idx)
                        dtgRecords.Rows(rowIDX).Cells(5).Value = arrSharedDriveAddr(idx)
                        ' The Boolean attributes come from the XML as "True"/"False" text and are
                        ' stored as that text.
                        dtgRecords.Rows(rowIDX).Cells(6).Value = arrPersistant(idx)
                        dtgRecords.Rows(rowIDX).Cells(7).Value = arrPromptForCred(idx)
                        dtgRecords.Rows(rowIDX).Cells(8).Value = arrForce(idx)
                        dtgRecords.Rows(rowIDX).Cells(9).Value = arrSaveCred(idx)
                        ' With autosize on, columns are resized after each added row, and rows are
                        ' set to fit all cells.
                        If mnuAutoSizeColumns.Checked = True Then
                            dtgRecords.AutoResizeColumns()
                            dtgRecords.AutoSizeRowsMode() = DataGridViewAutoSizeRowsMode.AllCells
                        End If
                    Next
                    ' Select first record 
                    dtgRecords.Rows(cNodeList.Count - 1).Selected = True
                    ' Selecting the last row and then the first makes SelectionChanged fire with
                    ' the first row whenever there are two or more records.
                    dtgRecords.Rows(0).Selected = True
                    ' With a single row neither line changes the selection, so fill the boxes here.
                    GetExistingDataFromGrid()
                Else
                    AddNewMappingRecord()
                End If
                FA_DoEvents()
            Catch ex As Exception
                ' Any error while reading the nodes or filling the grid is shown as a message and
                ' leaves the grid partly filled.
                MessageBox.Show(ex.Message, "Error in XPath query")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the boxes into the MapRec record, reloads the document from the file, and either
    ''' inserts a new MapDrive node or rewrites the existing one found by ID. An existing node is
    ''' changed by string replacement on the whole document text, which is then parsed again and
    ''' saved to xmlFile.
    ''' </summary>
    Private Sub SaveMappingData_to_XMLfile()
        Dim tmpXML As String
        Dim tmpString As String
        Dim tmpXPath As String

        MapRec.ID = txtID.Text
        MapRec.Description = txtDescription.Text
        MapRec.Username = txtUsername.Text
        ' The password is encrypted again from the plain box value, so the XML never holds it in
        ' clear text.
        MapRec.Password = cls_Encypt.EncryptText(txtPassword.Text)
        MapRec.MapDrive = txtDrive.Text
        MapRec.SharedDriveAddr = txtAddress.Text
        MapRec.Persistant = conPersistent.Checked.ToString
        MapRec.PromptForCred = conPromptForCred.Checked.ToString
        MapRec.Force = conForce.Checked.ToString
        MapRec.SaveCred = conSaveCred.Checked.ToString

        '... Check for recreation of XML file 
        doc = cls_XmlHelper.CreateXmlDocument()
        ' doc is a new empty document at this point; the text in tmpXML and the XPath lookup see
        ' the stored records only if CheckXML loads the file into it.
        If CheckXML(doc, xmlFile) = False Then
            CreateXML(doc, xmlFile)
        End If

        '... First transform current XMLdoc content into string and then change XML string with user inputs
        tmpXML = cls_XmlHelper.DocumentToString(doc)

        '... Try to save every alteration into Xml-file
        Try
            '... Save into XML file
            tmpXPath = "/MapDrives/MapDrive[@ID='" & MapRec.ID & "']"
            ' The ID from the box is put into the XPath filter, so it selects the node whose ID
            ' attribute text matches it exactly.
            Dim xNode As XmlNode = doc.SelectSingleNode(tmpXPath)
            ' NodeToString returns "<Node_Empty />" when no node matched, which is what the test
            ' below checks for a new record.
            tmpString = NodeToString(xNode)
            '... Was there an existing record?
            If tmpString = "<Node_Empty />" Then
                '... new record -> add information to XML file
                InsertXML(doc, xmlFile)
            Else
                '... already existing record
                Dim oldString As String = tmpString
                ' oldString is the node text with two spaces inserted before each MapDrive or
                ' MapDriveAttrib opening tag and before the closing tag, e.g. "<MapDrive ID="
                ' becomes "  <MapDrive ID="; the Replace below must find exactly this text in
                ' tmpXML, or the file is saved unchanged.
                oldString = oldString.Replace("<MapDrive ", "  <MapDrive ")
                oldString = oldString.Replace("<MapDriveAttrib ", "  <MapDriveAttrib ")
                oldString = oldString.Replace("</MapDrive>", "  </MapDrive>")

                Dim newString As String
                '... first replace "normal" 
                newString = ChangeXMLAttribValue(tmpString, "ID", MapRec.ID)
                newString = ChangeXMLAttribValue(newString, "Description", MapRec.Description)
                newString = ChangeXMLAttribValue(newString, "Username", MapRec.Username)
                newString = ChangeXMLAttribValue(newString, "Password", MapRec.Password)
                newString = ChangeXMLAttribValue(newString, "MapDrive", MapRec.MapDrive)
                newString = ChangeXMLAttribValue(newString, "SharedDriveAddr", MapRec.SharedDriveAddr)
                newString = ChangeXMLAttribValue(newString, "Persistant", MapRec.Persistant)
                newString = ChangeXMLAttribValue(newString, "PromptForCred", MapRec.PromptForCred)
                newString = ChangeXMLAttribValue(newString, "Force", MapRec.Force)
                newString = ChangeXMLAttribValue(newString, "SaveCred", MapRec.SaveCred)

                '... then replace "special" 
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib ID", MapRec.ID)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib Description", MapRec.Description)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib Username", MapRec.Username)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib Password", MapRec.Password)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib MapDrive", MapRec.MapDrive)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib SharedDriveAddr", MapRec.SharedDriveAddr)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib Persistant", MapRec.Persistant)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib PromptForCred", MapRec.PromptForCred)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib Force", MapRec.Force)
                newString = ChangeXMLAttribValue(newString, "<MapDriveAttrib SaveCred", MapRec.SaveCred)

                ' replace entry in XML document according to above parameters 
                tmpXML = tmpXML.Replace(oldString, newString)

                '... Save replaced XML to disk file 
                doc = New XmlDocument()
                ' Assigning InnerXml parses the replaced text, so it must still be well-formed
                ' XML; a parse error goes to the Catch and nothing is saved.
                doc.InnerXml = tmpXML
                doc.Save(xmlFile)
            End If
        Catch ex As Exception
            ' Failures of the lookup, the insert, the parse or the save end up here as a message;
            ' the grid is reloaded by the caller in any case.
            MessageBox.Show(ex.Message, "Error in XPath query")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the value of the first match of Attrib in XmlString, so Attrib must occur and its
    ''' value must sit in double quotes. Example: XmlString `&lt;MapDrive ID="3" Force="False"
    ''' /&gt;` and Attrib "Force" search for "Force=", found at 18. The left part keeps the first 24
    ''' characters, up to and including the opening quote. The rest `False" /&gt;` drops its 5
    ''' characters before the next quote, so NewValue "True" gives `&lt;MapDrive ID="3" Force="True"
    ''' /&gt;`.
    ''' </summary>
    Public Function ChangeXMLAttribValue(ByVal XmlString As String, ByVal Attrib As String, ByVal NewValue As String) As String
        Dim tmpValLeft As String
        Dim tmpValRest As String

        ' Appending "=" makes the search match an attribute name followed directly by its value,
        ' so "Force" finds Force="..." and not another occurrence of the word. Escape turns &, <,
        ' >, quotes and apostrophes into entities, so a value containing a quote cannot end the
        ' attribute early and the next-quote search on later saves still finds the real closing
        ' quote.
        Attrib = Attrib & "="
        '... Get value portion before attribute value
        tmpValLeft = Strings.Left(XmlString, InStr(XmlString, Attrib) + Len(Attrib))
        '... Reduce original XML portion 
        tmpValRest = Strings.Mid(XmlString, InStr(XmlString, Attrib) + Len(Attrib) + 1)
        '... get old attribute value until next quote
        Dim tmpValOld As String = Strings.Left(tmpValRest, InStr(tmpValRest, ControlChars.Quote) - 1)
        '... skip old attribute value
        tmpValRest = Strings.Mid(tmpValRest, tmpValOld.Length + 1)
        '... Add old end with new value replaced portion, escaped for the XML text
        Return tmpValLeft & Security.SecurityElement.Escape(NewValue) & tmpValRest
    End Function

    ''' <summary>
    ''' Behaves by mode: in edit mode it asks, removes the node from doc, saves the file and removes
    ''' the grid row, then shows the first remaining row or clears the boxes; in add mode it asks
    ''' and cancels the add by returning to row 0; with an empty grid in add mode it clears the
    ''' boxes without asking.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            '... Delete current record 
            If dtgRecords.Rows.Count > 0 Then
                If btnAdd.Enabled = True Then
                    '... real delete
                    If MessageBox.Show("Are you sure you want to delete the selected Record?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' The XPath is relative and is handed to Delete together with doc; the
                        ' file is then saved from doc.
                        If txtID.Text.Length > 0 Then Delete(doc, "MapDrive[@ID='" & txtID.Text & "']")
                        doc.Save(xmlFile)
                        dtgRecords.Rows.Remove(dtgRecords.SelectedRows(0))
                        FA_DoEvents()
                        If dtgRecords.Rows.Count > 0 Then
                            ' After a delete the first row becomes the current record, and its
                            ' values fill the boxes.
                            dtgRecords.Rows(0).Selected = True
                            GetExistingDataFromGrid()
                        Else
                            txtID.Text = ""
                            txtDescription.Text = ""
                            txtUsername.Text = ""
                            txtPassword.Text = ""
                            txtDrive.Text = ""
                            txtAddress.Text = ""
                            conPersistent.Checked = False
                            conPromptForCred.Checked = False
                            conForce.Checked = False
                            conSaveCred.Checked = False
                            btnAdd.Enabled = True
                            btnSave.Enabled = False
                        End If
                        btnAdd.Enabled = True
                    End If
                Else
                    '... cancel add (record position still high by one!)
                    If MessageBox.Show("Are you sure you want to cancel adding a record?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' AddNewMappingRecord recomputes RecordID from the grid on every call, so
                        ' lowering it here only keeps the field at the highest ID until then.
                        RecordID -= 1
                        dtgRecords.Rows(0).Selected = True
                        GetExistingDataFromGrid()
                        btnAdd.Enabled = True
                    End If
                End If
            Else
                '... cancel add (record position still high by one!)
                If btnAdd.Enabled = False Then
                    RecordID -= 1
                    btnAdd.Enabled = True
                    btnSave.Enabled = False
                    txtID.Text = ""
                    txtUsername.Text = ""
                    txtPassword.Text = ""
                    txtDrive.Text = ""
                    txtAddress.Text = ""
                    conPersistent.Checked = False
                    conPromptForCred.Checked = False
                    conForce.Checked = False
                    conSaveCred.Checked = False
                End If
            End If
            ' The status line is set on every path that does not throw, including when the user
            ' answers No.
            zUpdateStatus("Delete share successful")
        Catch ex As Exception
            Debug.Print(ex.Message)
            zUpdateStatus(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected grid row into the edit boxes, decrypting the password and converting the
    ''' flag cells with CBool, which accepts both "True"/"False" strings and Boolean values. With no
    ''' selected row, SelectedRows(0) throws; that and any conversion error is only printed to debug
    ''' output, leaving the boxes as far as they were filled.
    ''' </summary>
    Private Sub GetExistingDataFromGrid()
        Try
            Dim selectedRow As DataGridViewRow = dtgRecords.SelectedRows(0)
            ' The ID cell holds text from the XML, e.g. "7", which CInt turns into 7 before it is
            ' shown again.
            SelectedRecordID = CInt(selectedRow.Cells("ID").Value)
            txtID.Text = SelectedRecordID
            txtDescription.Text = selectedRow.Cells("Description").Value
            txtUsername.Text = selectedRow.Cells("Username").Value
            txtPassword.Text = cls_Encypt.DecryptText(selectedRow.Cells("Password").Value)
            txtDrive.Text = selectedRow.Cells("Map Drive").Value
            txtAddress.Text = selectedRow.Cells("Shared Drive Address").Value
            conPersistent.Checked = CBool(selectedRow.Cells("Persistant").Value)
            conPromptForCred.Checked = CBool(selectedRow.Cells("Prompt for Credentials").Value)
            conForce.Checked = CBool(selectedRow.Cells("Force").Value)
            conSaveCred.Checked = CBool(selectedRow.Cells("Save Credentials").Value)
            selectedRow = Nothing
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    '=======================================================================================
    '= Update input fields if grid was updated 
    '=======================================================================================
    Private Sub dtgRecords_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgRecords.CellClick
        ' A click on any cell reloads the boxes, also when the row was already selected and
        ' SelectionChanged does not fire.
        GetExistingDataFromGrid()
    End Sub

    Private Sub dtgRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgRecords.SelectionChanged
        ' Mono keeps earlier rows selected when a row is selected in code, although MultiSelect is
        ' off; keep only the newest, which it lists first.
        For Each row As DataGridViewRow In dtgRecords.SelectedRows.Cast(Of DataGridViewRow)().Skip(1).ToList()
            row.Selected = False
        Next
        GetExistingDataFromGrid()
    End Sub

#End Region


#Region "... Multiple network drive manipulation ..."

    '=======================================================================================
    '= Connect all drives in XML file
    '=======================================================================================
    Private Sub btnNetConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNetConnect.Click
        Try
            ' Selecting each row in turn fills the boxes through SelectionChanged, and
            ' btnMapDrive_Click then maps from those boxes. Its own Catch handles a failed
            ' mapping, so the loop goes on with the next row and the final status reports success
            ' regardless.
            For idx As Integer = 0 To dtgRecords.RowCount - 1
                dtgRecords.Rows(idx).Selected = True
                FA_DoEvents()
                btnMapDrive_Click(sender, e)
            Next
            zUpdateStatus("Drive connections successful")
        Catch ex As Exception
            Debug.Print(ex.Message)
            zUpdateStatus(ex.Message)
        End Try
    End Sub

    '=======================================================================================
    '= Disconnect all drives in XML file
    '=======================================================================================
    Private Sub btnNetDisConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNetDisConnect.Click
        Try
            ' Goes over the drives of the grid's records
            For Each row As DataGridViewRow In dtgRecords.Rows
                ' disconnect network drive
                ' Flags 0 leaves any persistent entry in the user profile, and the record's Force
                ' disconnects even with open files; a drive not connected just fails, and the
                ' return value is not checked.
                WNetCancelConnection2(row.Cells("Map Drive").Value, 0, If(CBool(row.Cells("Force").Value), 1, 0))
            Next

            ' Shown after every row has been tried, whatever the calls returned.
            zUpdateStatus("Drive disconnections successful")
        Catch ex As Exception
            Debug.Print(ex.Message)
            zUpdateStatus(ex.Message)
        End Try
    End Sub

#End Region


#Region "... Generic password handling ..."

    ''' <summary>
    ''' Toggles the option by hand and reloads the grid, so the Password column switches between the
    ''' generic and the individual passwords; the boxes then show the first row again.
    ''' </summary>
    Private Sub mnuUseGenPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUseGenPassword.Click
        If mnuUseGenPassword.Checked = True Then
            mnuUseGenPassword.Checked = False
        Else
            mnuUseGenPassword.Checked = True
        End If
        txtGenPassword.Enabled = mnuUseGenPassword.Checked
        btnGenPasswdShow.Enabled = mnuUseGenPassword.Checked

        '... reload datagrid after save with current data
        LoadHeaderData()
        LoadMappingData()
        zUpdateStatus("Connection data reloaded successful")
    End Sub

#End Region


#Region "... Paypal donation controls ..."

    Private Sub btnPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaypal.Click
        ' shows a browser with the paypal page 
        Dim url As String = "https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID"
        ' The browser is started by executable name with the page address as its argument.
        Process.Start("IExplore.exe", url)
    End Sub

    Private Sub btnCloseDonation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseDonation.Click
        grpPaypal.Visible = False
    End Sub

    Private Sub mnuDonate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDonate.Click
        ' The donation group is moved to a fixed spot in form coordinates before it is shown.
        grpPaypal.Top = 4
        grpPaypal.Left = 264
        grpPaypal.Visible = True
    End Sub

#End Region


    Private Sub txtAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        ' Any colon becomes a dollar sign, so typing \\srv\c: gives \\srv\c$; setting Text raises
        ' TextChanged again, which finds no colon and stops.
        If InStr(txtAddress.Text, ":") <> 0 Then
            txtAddress.Text = Replace(txtAddress.Text, ":", "$")
        End If

    End Sub

    ''' <summary>
    ''' Toggles autosizing and rebuilds the grid; autosizing is applied only while LoadMappingData
    ''' fills rows, so turning it off returns to the header-based widths set in LoadHeaderData.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        If mnuAutoSizeColumns.Checked = True Then
            mnuAutoSizeColumns.Checked = False
        Else
            mnuAutoSizeColumns.Checked = True
        End If

        '... reload datagrid after save with current data
        LoadHeaderData()
        LoadMappingData()
        zUpdateStatus("Connection data reloaded successful")
    End Sub

    Private Sub btnGetUNCshare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetUNCshare.Click
        Dim myObj As New cls_SelfmadeClass

        ' The returned share path goes through txtAddress_TextChanged like typed text, so any
        ' colon in it becomes a dollar sign.
        txtAddress.Text = myObj.GetUNCshare()

    End Sub
End Class
