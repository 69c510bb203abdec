<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NetworkDrives
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NetworkDrives))
        Me.conMenu_Dialog2 = New System.Windows.Forms.MenuItem
        Me.conSaveCred = New System.Windows.Forms.CheckBox
        Me.conPromptForCred = New System.Windows.Forms.CheckBox
        Me.conForce = New System.Windows.Forms.CheckBox
        Me.conPersistent = New System.Windows.Forms.CheckBox
        Me.label5 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.txtDrive = New System.Windows.Forms.TextBox
        Me.mnuDialogs = New System.Windows.Forms.MenuItem
        Me.conMenu_Dialog1 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuAutoSizeColumns = New System.Windows.Forms.MenuItem
        Me.mnuUseGenPassword = New System.Windows.Forms.MenuItem
        Me.conMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuDonate = New System.Windows.Forms.MenuItem
        Me.conStatusBar_Panel_Action = New System.Windows.Forms.StatusBarPanel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.conStatusBar = New System.Windows.Forms.StatusBar
        Me.lblID = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.dtgRecords = New System.Windows.Forms.DataGridView
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtGenPassword = New System.Windows.Forms.TextBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnUnMapDrive = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnMapDrive = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnGenPasswdShow = New System.Windows.Forms.Button
        Me.btnNetConnect = New System.Windows.Forms.Button
        Me.btnNetDisConnect = New System.Windows.Forms.Button
        Me.btnPasswdShow = New System.Windows.Forms.Button
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpPaypal = New System.Windows.Forms.GroupBox
        Me.btnCloseDonation = New System.Windows.Forms.Button
        Me.btnPaypal = New System.Windows.Forms.Button
        Me.btnGetUNCshare = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.conStatusBar_Panel_Action, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtgRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPaypal.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'conMenu_Dialog2
        '
        Me.conMenu_Dialog2.Index = 1
        Me.conMenu_Dialog2.Text = "Show 'Drive Disconnection'"
        '
        'conSaveCred
        '
        Me.conSaveCred.Location = New System.Drawing.Point(300, 100)
        Me.conSaveCred.Name = "conSaveCred"
        Me.conSaveCred.Size = New System.Drawing.Size(136, 20)
        Me.conSaveCred.TabIndex = 29
        Me.conSaveCred.Text = "Save credentials"
        Me.ToolTip1.SetToolTip(Me.conSaveCred, "If the Save Credentials parameter is set to True, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the credentials are saved fo" & _
                "r reconnection.")
        '
        'conPromptForCred
        '
        Me.conPromptForCred.Location = New System.Drawing.Point(300, 76)
        Me.conPromptForCred.Name = "conPromptForCred"
        Me.conPromptForCred.Size = New System.Drawing.Size(136, 20)
        Me.conPromptForCred.TabIndex = 28
        Me.conPromptForCred.Text = "Prompt for credentials"
        Me.ToolTip1.SetToolTip(Me.conPromptForCred, "If the Prompt For Credentials parameter is set to True, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the tool asks for use" & _
                "r and password credentials.")
        '
        'conForce
        '
        Me.conForce.Location = New System.Drawing.Point(300, 52)
        Me.conForce.Name = "conForce"
        Me.conForce.Size = New System.Drawing.Size(136, 20)
        Me.conForce.TabIndex = 25
        Me.conForce.Text = "Force dis/connection"
        Me.ToolTip1.SetToolTip(Me.conForce, "If the Force parameter is set to True, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "potential problems will be ignore" & _
                "d.")
        '
        'conPersistent
        '
        Me.conPersistent.Checked = True
        Me.conPersistent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.conPersistent.Location = New System.Drawing.Point(300, 28)
        Me.conPersistent.Name = "conPersistent"
        Me.conPersistent.Size = New System.Drawing.Size(136, 20)
        Me.conPersistent.TabIndex = 24
        Me.conPersistent.Text = "Persistent connection"
        Me.ToolTip1.SetToolTip(Me.conPersistent, "If the Persistent parameter is set to True," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "so attempts after a system reboo" & _
                "t to connect again.")
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(300, 4)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(88, 21)
        Me.label5.TabIndex = 23
        Me.label5.Text = "Options:"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 124)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(80, 20)
        Me.label4.TabIndex = 21
        Me.label4.Text = "Password:"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 100)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(80, 20)
        Me.label3.TabIndex = 20
        Me.label3.Text = "Username:"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 76)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(80, 20)
        Me.label2.TabIndex = 19
        Me.label2.Text = "Map to Drive:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 52)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(80, 20)
        Me.label1.TabIndex = 18
        Me.label1.Text = "Share Address:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDrive
        '
        Me.txtDrive.Location = New System.Drawing.Point(88, 76)
        Me.txtDrive.Name = "txtDrive"
        Me.txtDrive.Size = New System.Drawing.Size(176, 20)
        Me.txtDrive.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.txtDrive, "The local drive (eg. X:)")
        '
        'mnuDialogs
        '
        Me.mnuDialogs.Index = 1
        Me.mnuDialogs.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.conMenu_Dialog1, Me.conMenu_Dialog2})
        Me.mnuDialogs.Text = "Dialogs"
        '
        'conMenu_Dialog1
        '
        Me.conMenu_Dialog1.Index = 0
        Me.conMenu_Dialog1.Text = "Show 'Drive connection'"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 0
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAutoSizeColumns, Me.mnuUseGenPassword})
        Me.mnuOptions.Text = "Options"
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Index = 0
        Me.mnuAutoSizeColumns.Text = "Auto size columns"
        '
        'mnuUseGenPassword
        '
        Me.mnuUseGenPassword.Index = 1
        Me.mnuUseGenPassword.Text = "Use generic Password"
        '
        'conMenu
        '
        Me.conMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptions, Me.mnuDialogs, Me.mnuDonate})
        '
        'mnuDonate
        '
        Me.mnuDonate.Index = 2
        Me.mnuDonate.Text = "Donate"
        '
        'conStatusBar_Panel_Action
        '
        Me.conStatusBar_Panel_Action.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.conStatusBar_Panel_Action.Name = "conStatusBar_Panel_Action"
        Me.conStatusBar_Panel_Action.Text = "..."
        Me.conStatusBar_Panel_Action.Width = 615
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(88, 124)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(176, 20)
        Me.txtPassword.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.txtPassword, "The belonging passowrd for the Username")
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(88, 100)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(176, 20)
        Me.txtUsername.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.txtUsername, "The user name who has the authority to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "connect to the remote system")
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(88, 52)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(176, 20)
        Me.txtAddress.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.txtAddress, "The UNC share address")
        '
        'conStatusBar
        '
        Me.conStatusBar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conStatusBar.Location = New System.Drawing.Point(0, 340)
        Me.conStatusBar.Name = "conStatusBar"
        Me.conStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.conStatusBar_Panel_Action})
        Me.conStatusBar.ShowPanels = True
        Me.conStatusBar.Size = New System.Drawing.Size(632, 24)
        Me.conStatusBar.TabIndex = 16
        '
        'lblID
        '
        Me.lblID.Location = New System.Drawing.Point(8, 4)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(80, 20)
        Me.lblID.TabIndex = 349
        Me.lblID.Text = "ID:"
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtID
        '
        Me.txtID.Enabled = False
        Me.txtID.Location = New System.Drawing.Point(88, 4)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(52, 20)
        Me.txtID.TabIndex = 348
        Me.ToolTip1.SetToolTip(Me.txtID, "An internal ID number")
        '
        'dtgRecords
        '
        Me.dtgRecords.AllowUserToAddRows = False
        Me.dtgRecords.AllowUserToDeleteRows = False
        Me.dtgRecords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dtgRecords.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dtgRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgRecords.Location = New System.Drawing.Point(4, 148)
        Me.dtgRecords.Name = "dtgRecords"
        Me.dtgRecords.ReadOnly = True
        Me.dtgRecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtgRecords.Size = New System.Drawing.Size(624, 135)
        Me.dtgRecords.TabIndex = 356
        '
        'txtGenPassword
        '
        Me.txtGenPassword.Location = New System.Drawing.Point(448, 28)
        Me.txtGenPassword.Name = "txtGenPassword"
        Me.txtGenPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtGenPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtGenPassword.TabIndex = 359
        Me.ToolTip1.SetToolTip(Me.txtGenPassword, "The generic password if applicable")
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackgroundImage = My.Resources.Resources._exit
        Me.btnExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExit.Location = New System.Drawing.Point(580, 287)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 341
        Me.ToolTip1.SetToolTip(Me.btnExit, "Exit application")
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnUnMapDrive
        '
        Me.btnUnMapDrive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUnMapDrive.BackgroundImage = My.Resources.Resources.network_w
        Me.btnUnMapDrive.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUnMapDrive.Location = New System.Drawing.Point(456, 287)
        Me.btnUnMapDrive.Name = "btnUnMapDrive"
        Me.btnUnMapDrive.Size = New System.Drawing.Size(48, 48)
        Me.btnUnMapDrive.TabIndex = 344
        Me.ToolTip1.SetToolTip(Me.btnUnMapDrive, "Disconnect from remote shared drive")
        Me.btnUnMapDrive.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackgroundImage = My.Resources.Resources.delete_icon
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelete.Location = New System.Drawing.Point(132, 287)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 354
        Me.ToolTip1.SetToolTip(Me.btnDelete, "Delete existing mapping definition")
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnMapDrive
        '
        Me.btnMapDrive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMapDrive.BackgroundImage = My.Resources.Resources.network
        Me.btnMapDrive.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMapDrive.Location = New System.Drawing.Point(392, 287)
        Me.btnMapDrive.Name = "btnMapDrive"
        Me.btnMapDrive.Size = New System.Drawing.Size(48, 48)
        Me.btnMapDrive.TabIndex = 340
        Me.ToolTip1.SetToolTip(Me.btnMapDrive, "Connect to remote shared drive")
        Me.btnMapDrive.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackgroundImage = My.Resources.Resources.Programming_Save_As_icon
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSave.Location = New System.Drawing.Point(68, 287)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 353
        Me.ToolTip1.SetToolTip(Me.btnSave, "Save new OR update existing mapping definition")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.BackgroundImage = My.Resources.Resources.add_icon
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAdd.Location = New System.Drawing.Point(4, 287)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(48, 48)
        Me.btnAdd.TabIndex = 352
        Me.ToolTip1.SetToolTip(Me.btnAdd, "Initiate new drive mapping")
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnGenPasswdShow
        '
        Me.btnGenPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Invisible
        Me.btnGenPasswdShow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnGenPasswdShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenPasswdShow.Location = New System.Drawing.Point(608, 28)
        Me.btnGenPasswdShow.Name = "btnGenPasswdShow"
        Me.btnGenPasswdShow.Size = New System.Drawing.Size(20, 20)
        Me.btnGenPasswdShow.TabIndex = 361
        Me.ToolTip1.SetToolTip(Me.btnGenPasswdShow, "Show password clearly")
        Me.btnGenPasswdShow.UseVisualStyleBackColor = True
        '
        'btnNetConnect
        '
        Me.btnNetConnect.BackgroundImage = My.Resources.Resources.Data_Add_Row_icon
        Me.btnNetConnect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnNetConnect.Location = New System.Drawing.Point(520, 68)
        Me.btnNetConnect.Name = "btnNetConnect"
        Me.btnNetConnect.Size = New System.Drawing.Size(48, 48)
        Me.btnNetConnect.TabIndex = 358
        Me.ToolTip1.SetToolTip(Me.btnNetConnect, "Connect to remote shared drives")
        Me.btnNetConnect.UseVisualStyleBackColor = True
        '
        'btnNetDisConnect
        '
        Me.btnNetDisConnect.BackgroundImage = My.Resources.Resources.Data_Delete_Row_icon
        Me.btnNetDisConnect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnNetDisConnect.Location = New System.Drawing.Point(580, 68)
        Me.btnNetDisConnect.Name = "btnNetDisConnect"
        Me.btnNetDisConnect.Size = New System.Drawing.Size(48, 48)
        Me.btnNetDisConnect.TabIndex = 357
        Me.ToolTip1.SetToolTip(Me.btnNetDisConnect, "Disconnect from remote shared drives")
        Me.btnNetDisConnect.UseVisualStyleBackColor = True
        '
        'btnPasswdShow
        '
        Me.btnPasswdShow.BackgroundImage = My.Resources.Resources.Eye_Invisible
        Me.btnPasswdShow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPasswdShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPasswdShow.Location = New System.Drawing.Point(264, 124)
        Me.btnPasswdShow.Name = "btnPasswdShow"
        Me.btnPasswdShow.Size = New System.Drawing.Size(20, 20)
        Me.btnPasswdShow.TabIndex = 345
        Me.btnPasswdShow.Tag = ""
        Me.ToolTip1.SetToolTip(Me.btnPasswdShow, "Show password clearly")
        Me.btnPasswdShow.UseVisualStyleBackColor = True
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(88, 28)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(176, 20)
        Me.txtDescription.TabIndex = 367
        Me.ToolTip1.SetToolTip(Me.txtDescription, "Enter a valid description")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(448, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(148, 20)
        Me.Label6.TabIndex = 360
        Me.Label6.Text = "Generic Password"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpPaypal
        '
        Me.grpPaypal.Controls.Add(Me.btnCloseDonation)
        Me.grpPaypal.Controls.Add(Me.btnPaypal)
        Me.grpPaypal.Location = New System.Drawing.Point(460, 88)
        Me.grpPaypal.Name = "grpPaypal"
        Me.grpPaypal.Size = New System.Drawing.Size(364, 116)
        Me.grpPaypal.TabIndex = 364
        Me.grpPaypal.TabStop = False
        Me.grpPaypal.Text = "Donate me..."
        Me.grpPaypal.Visible = False
        '
        'btnCloseDonation
        '
        Me.btnCloseDonation.Location = New System.Drawing.Point(284, 80)
        Me.btnCloseDonation.Name = "btnCloseDonation"
        Me.btnCloseDonation.Size = New System.Drawing.Size(72, 28)
        Me.btnCloseDonation.TabIndex = 364
        Me.btnCloseDonation.Text = "Close"
        Me.btnCloseDonation.UseVisualStyleBackColor = True
        '
        'btnPaypal
        '
        Me.btnPaypal.BackgroundImage = My.Resources.Resources.btn_donateCC_LG
        Me.btnPaypal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPaypal.Location = New System.Drawing.Point(16, 28)
        Me.btnPaypal.Name = "btnPaypal"
        Me.btnPaypal.Size = New System.Drawing.Size(136, 60)
        Me.btnPaypal.TabIndex = 363
        Me.btnPaypal.UseVisualStyleBackColor = True
        '
        'btnGetUNCshare
        '
        Me.btnGetUNCshare.BackgroundImage = My.Resources.Resources.NetworkShares
        Me.btnGetUNCshare.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnGetUNCshare.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetUNCshare.Location = New System.Drawing.Point(264, 52)
        Me.btnGetUNCshare.Name = "btnGetUNCshare"
        Me.btnGetUNCshare.Size = New System.Drawing.Size(20, 20)
        Me.btnGetUNCshare.TabIndex = 366
        Me.btnGetUNCshare.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.arrow_48
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(196, 287)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.TabIndex = 365
        Me.PictureBox1.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.BackgroundImage = My.Resources.Resources.arrow_48
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox4.Location = New System.Drawing.Point(516, 287)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox4.TabIndex = 342
        Me.PictureBox4.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 368
        Me.Label7.Text = "Description:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_NetworkDrives
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 364)
        Me.Controls.Add(Me.grpPaypal)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnGetUNCshare)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.btnUnMapDrive)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnMapDrive)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnGenPasswdShow)
        Me.Controls.Add(Me.txtGenPassword)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnNetConnect)
        Me.Controls.Add(Me.btnNetDisConnect)
        Me.Controls.Add(Me.conStatusBar)
        Me.Controls.Add(Me.dtgRecords)
        Me.Controls.Add(Me.btnPasswdShow)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.conSaveCred)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.conPromptForCred)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.conForce)
        Me.Controls.Add(Me.txtDrive)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.conPersistent)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.label4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.conMenu
        Me.Name = "frm_NetworkDrives"
        Me.Text = "WelsaTro"
        CType(Me.conStatusBar_Panel_Action, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtgRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPaypal.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents conMenu_Dialog2 As System.Windows.Forms.MenuItem
    Private WithEvents conSaveCred As System.Windows.Forms.CheckBox
    Private WithEvents conPromptForCred As System.Windows.Forms.CheckBox
    Private WithEvents conForce As System.Windows.Forms.CheckBox
    Private WithEvents conPersistent As System.Windows.Forms.CheckBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents txtDrive As System.Windows.Forms.TextBox
    Private WithEvents mnuDialogs As System.Windows.Forms.MenuItem
    Private WithEvents conMenu_Dialog1 As System.Windows.Forms.MenuItem
    Private WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Private WithEvents conMenu As System.Windows.Forms.MainMenu
    Private WithEvents conStatusBar_Panel_Action As System.Windows.Forms.StatusBarPanel
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents txtUsername As System.Windows.Forms.TextBox
    Private WithEvents txtAddress As System.Windows.Forms.TextBox
    Private WithEvents conStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnUnMapDrive As System.Windows.Forms.Button
    Friend WithEvents btnMapDrive As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents btnPasswdShow As System.Windows.Forms.Button
    Private WithEvents lblID As System.Windows.Forms.Label
    Private WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents dtgRecords As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnNetDisConnect As System.Windows.Forms.Button
    Friend WithEvents btnNetConnect As System.Windows.Forms.Button
    Friend WithEvents btnGenPasswdShow As System.Windows.Forms.Button
    Private WithEvents txtGenPassword As System.Windows.Forms.TextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnPaypal As System.Windows.Forms.Button
    Friend WithEvents mnuDonate As System.Windows.Forms.MenuItem
    Friend WithEvents grpPaypal As System.Windows.Forms.GroupBox
    Friend WithEvents btnCloseDonation As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUseGenPassword As System.Windows.Forms.MenuItem
    Friend WithEvents btnGetUNCshare As System.Windows.Forms.Button
    Private WithEvents txtDescription As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label

End Class
