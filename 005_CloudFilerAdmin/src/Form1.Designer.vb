Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Client Code")
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralTabPage = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxSmartPhoneFolder = New System.Windows.Forms.PictureBox()
        Me.PictureBoxTabletFolder = New System.Windows.Forms.PictureBox()
        Me.btnSmartPhonePath = New System.Windows.Forms.Button()
        Me.txtSmartPhonePath = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonTabletFolder = New System.Windows.Forms.Button()
        Me.txtMobileDevice = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxCloudFolder = New System.Windows.Forms.PictureBox()
        Me.ButtonCloudFolder = New System.Windows.Forms.Button()
        Me.txtPortalPath = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxClientFolder = New System.Windows.Forms.PictureBox()
        Me.ButtonClientFolder = New System.Windows.Forms.Button()
        Me.txtDirectoryStrucPath = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxHelpDatabase = New System.Windows.Forms.PictureBox()
        Me.lblSystemSettingMessage = New System.Windows.Forms.Label()
        Me.ButtonDatabase = New System.Windows.Forms.Button()
        Me.txtSystemSettings = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControlFolderStuct = New System.Windows.Forms.TabControl()
        Me.SSTabPage = New System.Windows.Forms.TabPage()
        Me.SettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.DatabaseViewGroup = New System.Windows.Forms.GroupBox()
        Me.CheckBoxUseCFPath = New System.Windows.Forms.CheckBox()
        Me.ComboBoxTableViews = New System.Windows.Forms.ComboBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnClientListDel = New System.Windows.Forms.Button()
        Me.btnClientListAddField = New System.Windows.Forms.Button()
        Me.ListBoxClientList = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBoxDBFields = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxConnection = New System.Windows.Forms.PictureBox()
        Me.btnTestDsn = New System.Windows.Forms.Button()
        Me.txtDsnPassword = New System.Windows.Forms.TextBox()
        Me.txtDsnLogin = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbxDsnName = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.cbIntegrationDefaultView = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbCloudDefaultView = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkShowParentGroup = New System.Windows.Forms.CheckBox()
        Me.chkOverrideNoPrompt = New System.Windows.Forms.CheckBox()
        Me.chkAlwaysShowFile = New System.Windows.Forms.CheckBox()
        Me.lblDatabasename = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPracticeManagement = New System.Windows.Forms.TabPage()
        Me.GroupBoxWFM = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBoxWFMKey = New System.Windows.Forms.TextBox()
        Me.GroupBoxFileStore = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBoxFileStoreLocation = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBoxFileStoreServer = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBoxOptions = New System.Windows.Forms.GroupBox()
        Me.CheckBoxAlwaysUseFolderList = New System.Windows.Forms.CheckBox()
        Me.CheckBoxUseWithClientList = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblModuleSupported = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxIntegrationType = New System.Windows.Forms.ComboBox()
        Me.TabPagePortalSetup = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PictureBoxPortalURL = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPortalURL = New System.Windows.Forms.TextBox()
        Me.TabPageCCH = New System.Windows.Forms.TabPage()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonDoNotNotify = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlwaysSent = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPromptMe = New System.Windows.Forms.RadioButton()
        Me.GroupBoxSCMPortal = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.CheckBoxUseSCM = New System.Windows.Forms.CheckBox()
        Me.ButtonTestSCM = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxSCMPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxSCMUsername = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxSCMURL = New System.Windows.Forms.TextBox()
        Me.TabPageMSSP = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBoxUseSPCustomFolder = New System.Windows.Forms.TextBox()
        Me.CheckBoxSPUseCustomRootFolder = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CheckBoxUseSP = New System.Windows.Forms.CheckBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBoxSPRootFolder = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ButtonSPTest = New System.Windows.Forms.Button()
        Me.TextBoxSPPassword = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBoxSPUsername = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBoxSiteURI = New System.Windows.Forms.TextBox()
        Me.TabPageTopDoc = New System.Windows.Forms.TabPage()
        Me.GroupBoxTopDoc = New System.Windows.Forms.GroupBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBoxTopDocPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxTopDocUsername = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ButtonDataMapping = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBoxTopdocsKey = New System.Windows.Forms.TextBox()
        Me.TabPageFileSite = New System.Windows.Forms.TabPage()
        Me.GroupBoxFileSiteProfile = New System.Windows.Forms.GroupBox()
        Me.TextBoxFileSiteCustom3 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBoxFileSiteCustom2 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBoxFileSiteCustom1 = New System.Windows.Forms.TextBox()
        Me.CheckBoxInterwoven = New System.Windows.Forms.CheckBox()
        Me.GroupBoxInterwoven = New System.Windows.Forms.GroupBox()
        Me.ButtonTestLogin = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.LabelShowPassword = New System.Windows.Forms.Label()
        Me.TextBoxFileSitePassword = New System.Windows.Forms.TextBox()
        Me.TextBoxFileSiteLogin = New System.Windows.Forms.TextBox()
        Me.TextBoxFileSiteDMS = New System.Windows.Forms.TextBox()
        Me.TextBoxFileSiteServer = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageListDsnTest = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.GeneralTabPage.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBoxSmartPhoneFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxTabletFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxCloudFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBoxClientFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBoxHelpDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlFolderStuct.SuspendLayout()
        Me.SSTabPage.SuspendLayout()
        Me.SettingsGroupBox.SuspendLayout()
        Me.DatabaseViewGroup.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBoxConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPracticeManagement.SuspendLayout()
        Me.GroupBoxWFM.SuspendLayout()
        Me.GroupBoxFileStore.SuspendLayout()
        Me.GroupBoxOptions.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPagePortalSetup.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.PictureBoxPortalURL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCCH.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBoxSCMPortal.SuspendLayout()
        Me.TabPageMSSP.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPageTopDoc.SuspendLayout()
        Me.GroupBoxTopDoc.SuspendLayout()
        Me.TabPageFileSite.SuspendLayout()
        Me.GroupBoxFileSiteProfile.SuspendLayout()
        Me.GroupBoxInterwoven.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(614, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.SaveToolStripMenuItem.Text = "File"
        '
        'SaveToolStripMenuItem1
        '
        Me.SaveToolStripMenuItem1.Name = "SaveToolStripMenuItem1"
        Me.SaveToolStripMenuItem1.Size = New System.Drawing.Size(98, 22)
        Me.SaveToolStripMenuItem1.Text = "Save"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.Controls.Add(Me.GroupBox5)
        Me.GeneralTabPage.Controls.Add(Me.GroupBox1)
        Me.GeneralTabPage.Controls.Add(Me.GroupBox3)
        Me.GeneralTabPage.Controls.Add(Me.GroupBox2)
        Me.GeneralTabPage.Controls.Add(Me.Label1)
        Me.GeneralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTabPage.Name = "GeneralTabPage"
        Me.GeneralTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTabPage.Size = New System.Drawing.Size(606, 449)
        Me.GeneralTabPage.TabIndex = 0
        Me.GeneralTabPage.Text = "General"
        Me.GeneralTabPage.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PictureBoxSmartPhoneFolder)
        Me.GroupBox5.Controls.Add(Me.PictureBoxTabletFolder)
        Me.GroupBox5.Controls.Add(Me.btnSmartPhonePath)
        Me.GroupBox5.Controls.Add(Me.txtSmartPhonePath)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.ButtonTabletFolder)
        Me.GroupBox5.Controls.Add(Me.txtMobileDevice)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 192)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(588, 114)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Mobile Device Folder"
        '
        'PictureBoxSmartPhoneFolder
        '
        Me.PictureBoxSmartPhoneFolder.Image = CType(resources.GetObject("PictureBoxSmartPhoneFolder.Image"), System.Drawing.Image)
        Me.PictureBoxSmartPhoneFolder.Location = New System.Drawing.Point(563, 83)
        Me.PictureBoxSmartPhoneFolder.Name = "PictureBoxSmartPhoneFolder"
        Me.PictureBoxSmartPhoneFolder.Size = New System.Drawing.Size(19, 19)
        Me.PictureBoxSmartPhoneFolder.TabIndex = 6
        Me.PictureBoxSmartPhoneFolder.TabStop = False
        '
        'PictureBoxTabletFolder
        '
        Me.PictureBoxTabletFolder.Image = CType(resources.GetObject("PictureBoxTabletFolder.Image"), System.Drawing.Image)
        Me.PictureBoxTabletFolder.Location = New System.Drawing.Point(563, 39)
        Me.PictureBoxTabletFolder.Name = "PictureBoxTabletFolder"
        Me.PictureBoxTabletFolder.Size = New System.Drawing.Size(19, 19)
        Me.PictureBoxTabletFolder.TabIndex = 6
        Me.PictureBoxTabletFolder.TabStop = False
        '
        'btnSmartPhonePath
        '
        Me.btnSmartPhonePath.Location = New System.Drawing.Point(522, 81)
        Me.btnSmartPhonePath.Name = "btnSmartPhonePath"
        Me.btnSmartPhonePath.Size = New System.Drawing.Size(33, 23)
        Me.btnSmartPhonePath.TabIndex = 8
        Me.btnSmartPhonePath.Text = "..."
        Me.btnSmartPhonePath.UseVisualStyleBackColor = True
        '
        'txtSmartPhonePath
        '
        Me.txtSmartPhonePath.Location = New System.Drawing.Point(9, 82)
        Me.txtSmartPhonePath.Name = "txtSmartPhonePath"
        Me.txtSmartPhonePath.Size = New System.Drawing.Size(507, 20)
        Me.txtSmartPhonePath.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Smart Phone Folder Path"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Tablet Folder Path"
        '
        'ButtonTabletFolder
        '
        Me.ButtonTabletFolder.Location = New System.Drawing.Point(522, 37)
        Me.ButtonTabletFolder.Name = "ButtonTabletFolder"
        Me.ButtonTabletFolder.Size = New System.Drawing.Size(33, 23)
        Me.ButtonTabletFolder.TabIndex = 4
        Me.ButtonTabletFolder.Text = "..."
        Me.ButtonTabletFolder.UseVisualStyleBackColor = True
        '
        'txtMobileDevice
        '
        Me.txtMobileDevice.Location = New System.Drawing.Point(9, 39)
        Me.txtMobileDevice.Name = "txtMobileDevice"
        Me.txtMobileDevice.Size = New System.Drawing.Size(507, 20)
        Me.txtMobileDevice.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBoxCloudFolder)
        Me.GroupBox1.Controls.Add(Me.ButtonCloudFolder)
        Me.GroupBox1.Controls.Add(Me.txtPortalPath)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 132)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(588, 54)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cloud Folder"
        '
        'PictureBoxCloudFolder
        '
        Me.PictureBoxCloudFolder.Image = CType(resources.GetObject("PictureBoxCloudFolder.Image"), System.Drawing.Image)
        Me.PictureBoxCloudFolder.Location = New System.Drawing.Point(563, 20)
        Me.PictureBoxCloudFolder.Name = "PictureBoxCloudFolder"
        Me.PictureBoxCloudFolder.Size = New System.Drawing.Size(19, 19)
        Me.PictureBoxCloudFolder.TabIndex = 6
        Me.PictureBoxCloudFolder.TabStop = False
        '
        'ButtonCloudFolder
        '
        Me.ButtonCloudFolder.Location = New System.Drawing.Point(524, 18)
        Me.ButtonCloudFolder.Name = "ButtonCloudFolder"
        Me.ButtonCloudFolder.Size = New System.Drawing.Size(33, 23)
        Me.ButtonCloudFolder.TabIndex = 1
        Me.ButtonCloudFolder.Text = "..."
        Me.ButtonCloudFolder.UseVisualStyleBackColor = True
        '
        'txtPortalPath
        '
        Me.txtPortalPath.Location = New System.Drawing.Point(11, 19)
        Me.txtPortalPath.Name = "txtPortalPath"
        Me.txtPortalPath.Size = New System.Drawing.Size(507, 20)
        Me.txtPortalPath.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBoxClientFolder)
        Me.GroupBox3.Controls.Add(Me.ButtonClientFolder)
        Me.GroupBox3.Controls.Add(Me.txtDirectoryStrucPath)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 77)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(588, 51)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ClientFolder"
        '
        'PictureBoxClientFolder
        '
        Me.PictureBoxClientFolder.Image = CType(resources.GetObject("PictureBoxClientFolder.Image"), System.Drawing.Image)
        Me.PictureBoxClientFolder.Location = New System.Drawing.Point(564, 20)
        Me.PictureBoxClientFolder.Name = "PictureBoxClientFolder"
        Me.PictureBoxClientFolder.Size = New System.Drawing.Size(19, 19)
        Me.PictureBoxClientFolder.TabIndex = 8
        Me.PictureBoxClientFolder.TabStop = False
        '
        'ButtonClientFolder
        '
        Me.ButtonClientFolder.Location = New System.Drawing.Point(523, 18)
        Me.ButtonClientFolder.Name = "ButtonClientFolder"
        Me.ButtonClientFolder.Size = New System.Drawing.Size(33, 23)
        Me.ButtonClientFolder.TabIndex = 1
        Me.ButtonClientFolder.Text = "..."
        Me.ButtonClientFolder.UseVisualStyleBackColor = True
        '
        'txtDirectoryStrucPath
        '
        Me.txtDirectoryStrucPath.Location = New System.Drawing.Point(11, 19)
        Me.txtDirectoryStrucPath.Name = "txtDirectoryStrucPath"
        Me.txtDirectoryStrucPath.Size = New System.Drawing.Size(506, 20)
        Me.txtDirectoryStrucPath.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBoxHelpDatabase)
        Me.GroupBox2.Controls.Add(Me.lblSystemSettingMessage)
        Me.GroupBox2.Controls.Add(Me.ButtonDatabase)
        Me.GroupBox2.Controls.Add(Me.txtSystemSettings)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(588, 66)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Database folder"
        '
        'PictureBoxHelpDatabase
        '
        Me.PictureBoxHelpDatabase.Image = CType(resources.GetObject("PictureBoxHelpDatabase.Image"), System.Drawing.Image)
        Me.PictureBoxHelpDatabase.Location = New System.Drawing.Point(564, 20)
        Me.PictureBoxHelpDatabase.Name = "PictureBoxHelpDatabase"
        Me.PictureBoxHelpDatabase.Size = New System.Drawing.Size(19, 19)
        Me.PictureBoxHelpDatabase.TabIndex = 8
        Me.PictureBoxHelpDatabase.TabStop = False
        '
        'lblSystemSettingMessage
        '
        Me.lblSystemSettingMessage.AutoSize = True
        Me.lblSystemSettingMessage.ForeColor = System.Drawing.Color.Red
        Me.lblSystemSettingMessage.Location = New System.Drawing.Point(8, 42)
        Me.lblSystemSettingMessage.Name = "lblSystemSettingMessage"
        Me.lblSystemSettingMessage.Size = New System.Drawing.Size(272, 13)
        Me.lblSystemSettingMessage.TabIndex = 2
        Me.lblSystemSettingMessage.Text = "Please save the configuration for changes to take effect"
        Me.lblSystemSettingMessage.Visible = False
        '
        'ButtonDatabase
        '
        Me.ButtonDatabase.Location = New System.Drawing.Point(523, 18)
        Me.ButtonDatabase.Name = "ButtonDatabase"
        Me.ButtonDatabase.Size = New System.Drawing.Size(33, 23)
        Me.ButtonDatabase.TabIndex = 1
        Me.ButtonDatabase.Text = "..."
        Me.ButtonDatabase.UseVisualStyleBackColor = True
        '
        'txtSystemSettings
        '
        Me.txtSystemSettings.Location = New System.Drawing.Point(11, 19)
        Me.txtSystemSettings.Name = "txtSystemSettings"
        Me.txtSystemSettings.Size = New System.Drawing.Size(506, 20)
        Me.txtSystemSettings.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(8, 548)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(281, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Save the configuration file to run the CloudFiler application"
        '
        'TabControlFolderStuct
        '
        Me.TabControlFolderStuct.Controls.Add(Me.GeneralTabPage)
        Me.TabControlFolderStuct.Controls.Add(Me.SSTabPage)
        Me.TabControlFolderStuct.Controls.Add(Me.TabPracticeManagement)
        Me.TabControlFolderStuct.Controls.Add(Me.TabPagePortalSetup)
        Me.TabControlFolderStuct.Controls.Add(Me.TabPageCCH)
        Me.TabControlFolderStuct.Controls.Add(Me.TabPageMSSP)
        Me.TabControlFolderStuct.Controls.Add(Me.TabPageTopDoc)
        Me.TabControlFolderStuct.Controls.Add(Me.TabPageFileSite)
        Me.TabControlFolderStuct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlFolderStuct.Location = New System.Drawing.Point(0, 24)
        Me.TabControlFolderStuct.Name = "TabControlFolderStuct"
        Me.TabControlFolderStuct.SelectedIndex = 0
        Me.TabControlFolderStuct.Size = New System.Drawing.Size(614, 475)
        Me.TabControlFolderStuct.TabIndex = 0
        '
        'SSTabPage
        '
        Me.SSTabPage.Controls.Add(Me.SettingsGroupBox)
        Me.SSTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SSTabPage.Name = "SSTabPage"
        Me.SSTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SSTabPage.Size = New System.Drawing.Size(606, 449)
        Me.SSTabPage.TabIndex = 1
        Me.SSTabPage.Text = "System Settings"
        Me.SSTabPage.UseVisualStyleBackColor = True
        '
        'SettingsGroupBox
        '
        Me.SettingsGroupBox.Controls.Add(Me.DatabaseViewGroup)
        Me.SettingsGroupBox.Controls.Add(Me.GroupBox11)
        Me.SettingsGroupBox.Controls.Add(Me.GroupBox7)
        Me.SettingsGroupBox.Controls.Add(Me.GroupBox6)
        Me.SettingsGroupBox.Controls.Add(Me.lblDatabasename)
        Me.SettingsGroupBox.Controls.Add(Me.Label2)
        Me.SettingsGroupBox.Location = New System.Drawing.Point(8, 6)
        Me.SettingsGroupBox.Name = "SettingsGroupBox"
        Me.SettingsGroupBox.Size = New System.Drawing.Size(591, 431)
        Me.SettingsGroupBox.TabIndex = 0
        Me.SettingsGroupBox.TabStop = False
        Me.SettingsGroupBox.Text = "Settings"
        '
        'DatabaseViewGroup
        '
        Me.DatabaseViewGroup.Controls.Add(Me.CheckBoxUseCFPath)
        Me.DatabaseViewGroup.Controls.Add(Me.ComboBoxTableViews)
        Me.DatabaseViewGroup.Controls.Add(Me.GroupBox12)
        Me.DatabaseViewGroup.Controls.Add(Me.Label12)
        Me.DatabaseViewGroup.Enabled = False
        Me.DatabaseViewGroup.Location = New System.Drawing.Point(297, 146)
        Me.DatabaseViewGroup.Name = "DatabaseViewGroup"
        Me.DatabaseViewGroup.Size = New System.Drawing.Size(280, 270)
        Me.DatabaseViewGroup.TabIndex = 9
        Me.DatabaseViewGroup.TabStop = False
        Me.DatabaseViewGroup.Text = "Database"
        '
        'CheckBoxUseCFPath
        '
        Me.CheckBoxUseCFPath.AutoSize = True
        Me.CheckBoxUseCFPath.Location = New System.Drawing.Point(11, 246)
        Me.CheckBoxUseCFPath.Name = "CheckBoxUseCFPath"
        Me.CheckBoxUseCFPath.Size = New System.Drawing.Size(83, 17)
        Me.CheckBoxUseCFPath.TabIndex = 5
        Me.CheckBoxUseCFPath.Text = "Use CFPath"
        Me.ToolTipHelp.SetToolTip(Me.CheckBoxUseCFPath, "Path to the client folder on local repositiory")
        Me.CheckBoxUseCFPath.UseVisualStyleBackColor = True
        '
        'ComboBoxTableViews
        '
        Me.ComboBoxTableViews.FormattingEnabled = True
        Me.ComboBoxTableViews.Location = New System.Drawing.Point(72, 19)
        Me.ComboBoxTableViews.Name = "ComboBoxTableViews"
        Me.ComboBoxTableViews.Size = New System.Drawing.Size(198, 21)
        Me.ComboBoxTableViews.TabIndex = 4
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label14)
        Me.GroupBox12.Controls.Add(Me.btnClientListDel)
        Me.GroupBox12.Controls.Add(Me.btnClientListAddField)
        Me.GroupBox12.Controls.Add(Me.ListBoxClientList)
        Me.GroupBox12.Controls.Add(Me.Label13)
        Me.GroupBox12.Controls.Add(Me.ComboBoxDBFields)
        Me.GroupBox12.Enabled = False
        Me.GroupBox12.Location = New System.Drawing.Point(10, 47)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(260, 192)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Client List setup"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(5, 172)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(164, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Use SHIFT key for multiple select"
        '
        'btnClientListDel
        '
        Me.btnClientListDel.Location = New System.Drawing.Point(214, 144)
        Me.btnClientListDel.Name = "btnClientListDel"
        Me.btnClientListDel.Size = New System.Drawing.Size(39, 23)
        Me.btnClientListDel.TabIndex = 6
        Me.btnClientListDel.Text = "Del"
        Me.btnClientListDel.UseVisualStyleBackColor = True
        '
        'btnClientListAddField
        '
        Me.btnClientListAddField.Location = New System.Drawing.Point(215, 18)
        Me.btnClientListAddField.Name = "btnClientListAddField"
        Me.btnClientListAddField.Size = New System.Drawing.Size(39, 23)
        Me.btnClientListAddField.TabIndex = 5
        Me.btnClientListAddField.Text = "Add"
        Me.btnClientListAddField.UseVisualStyleBackColor = True
        '
        'ListBoxClientList
        '
        Me.ListBoxClientList.FormattingEnabled = True
        Me.ListBoxClientList.Location = New System.Drawing.Point(8, 46)
        Me.ListBoxClientList.Name = "ListBoxClientList"
        Me.ListBoxClientList.ScrollAlwaysVisible = True
        Me.ListBoxClientList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxClientList.Size = New System.Drawing.Size(200, 121)
        Me.ListBoxClientList.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Fields"
        '
        'ComboBoxDBFields
        '
        Me.ComboBoxDBFields.FormattingEnabled = True
        Me.ComboBoxDBFields.Location = New System.Drawing.Point(61, 19)
        Me.ComboBoxDBFields.Name = "ComboBoxDBFields"
        Me.ComboBoxDBFields.Size = New System.Drawing.Size(147, 21)
        Me.ComboBoxDBFields.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Table/View"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.PictureBoxConnection)
        Me.GroupBox11.Controls.Add(Me.btnTestDsn)
        Me.GroupBox11.Controls.Add(Me.txtDsnPassword)
        Me.GroupBox11.Controls.Add(Me.txtDsnLogin)
        Me.GroupBox11.Controls.Add(Me.Label11)
        Me.GroupBox11.Controls.Add(Me.Label9)
        Me.GroupBox11.Controls.Add(Me.Label8)
        Me.GroupBox11.Controls.Add(Me.cbxDsnName)
        Me.GroupBox11.Location = New System.Drawing.Point(297, 49)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(280, 91)
        Me.GroupBox11.TabIndex = 8
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "System DSN"
        '
        'PictureBoxConnection
        '
        Me.PictureBoxConnection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBoxConnection.Location = New System.Drawing.Point(236, 45)
        Me.PictureBoxConnection.Name = "PictureBoxConnection"
        Me.PictureBoxConnection.Size = New System.Drawing.Size(35, 35)
        Me.PictureBoxConnection.TabIndex = 9
        Me.PictureBoxConnection.TabStop = False
        '
        'btnTestDsn
        '
        Me.btnTestDsn.Location = New System.Drawing.Point(236, 15)
        Me.btnTestDsn.Name = "btnTestDsn"
        Me.btnTestDsn.Size = New System.Drawing.Size(37, 23)
        Me.btnTestDsn.TabIndex = 6
        Me.btnTestDsn.Text = "Test"
        Me.btnTestDsn.UseVisualStyleBackColor = True
        '
        'txtDsnPassword
        '
        Me.txtDsnPassword.Location = New System.Drawing.Point(72, 62)
        Me.txtDsnPassword.Name = "txtDsnPassword"
        Me.txtDsnPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDsnPassword.Size = New System.Drawing.Size(158, 20)
        Me.txtDsnPassword.TabIndex = 5
        '
        'txtDsnLogin
        '
        Me.txtDsnLogin.Location = New System.Drawing.Point(72, 40)
        Me.txtDsnLogin.Name = "txtDsnLogin"
        Me.txtDsnLogin.Size = New System.Drawing.Size(158, 20)
        Me.txtDsnLogin.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Password"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Login"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "DSN"
        '
        'cbxDsnName
        '
        Me.cbxDsnName.FormattingEnabled = True
        Me.cbxDsnName.Location = New System.Drawing.Point(72, 16)
        Me.cbxDsnName.Name = "cbxDsnName"
        Me.cbxDsnName.Size = New System.Drawing.Size(158, 21)
        Me.cbxDsnName.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 135)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(281, 118)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Default View"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.cbIntegrationDefaultView)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Location = New System.Drawing.Point(9, 63)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(266, 49)
        Me.GroupBox9.TabIndex = 4
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Integrations"
        '
        'cbIntegrationDefaultView
        '
        Me.cbIntegrationDefaultView.FormattingEnabled = True
        Me.cbIntegrationDefaultView.Items.AddRange(New Object() {"All", "Filing Cabinet", "Year", "Work Type"})
        Me.cbIntegrationDefaultView.Location = New System.Drawing.Point(81, 20)
        Me.cbIntegrationDefaultView.Name = "cbIntegrationDefaultView"
        Me.cbIntegrationDefaultView.Size = New System.Drawing.Size(179, 21)
        Me.cbIntegrationDefaultView.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Default group"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label4)
        Me.GroupBox8.Controls.Add(Me.cbCloudDefaultView)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 17)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(266, 47)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Cloud Filer"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Default view"
        '
        'cbCloudDefaultView
        '
        Me.cbCloudDefaultView.FormattingEnabled = True
        Me.cbCloudDefaultView.Items.AddRange(New Object() {"Cloud Filer", "SCM", "Tablet Device", "Mobile Device", "Paper Buster"})
        Me.cbCloudDefaultView.Location = New System.Drawing.Point(81, 19)
        Me.cbCloudDefaultView.Name = "cbCloudDefaultView"
        Me.cbCloudDefaultView.Size = New System.Drawing.Size(179, 21)
        Me.cbCloudDefaultView.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkShowParentGroup)
        Me.GroupBox6.Controls.Add(Me.chkOverrideNoPrompt)
        Me.GroupBox6.Controls.Add(Me.chkAlwaysShowFile)
        Me.GroupBox6.Location = New System.Drawing.Point(10, 49)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(281, 80)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Folder Action"
        '
        'chkShowParentGroup
        '
        Me.chkShowParentGroup.AutoSize = True
        Me.chkShowParentGroup.Location = New System.Drawing.Point(15, 57)
        Me.chkShowParentGroup.Name = "chkShowParentGroup"
        Me.chkShowParentGroup.Size = New System.Drawing.Size(117, 17)
        Me.chkShowParentGroup.TabIndex = 2
        Me.chkShowParentGroup.Text = "Show Family Group"
        Me.chkShowParentGroup.UseVisualStyleBackColor = True
        '
        'chkOverrideNoPrompt
        '
        Me.chkOverrideNoPrompt.AutoSize = True
        Me.chkOverrideNoPrompt.Location = New System.Drawing.Point(15, 38)
        Me.chkOverrideNoPrompt.Name = "chkOverrideNoPrompt"
        Me.chkOverrideNoPrompt.Size = New System.Drawing.Size(138, 17)
        Me.chkOverrideNoPrompt.TabIndex = 1
        Me.chkOverrideNoPrompt.Text = "Override with no prompt"
        Me.chkOverrideNoPrompt.UseVisualStyleBackColor = True
        '
        'chkAlwaysShowFile
        '
        Me.chkAlwaysShowFile.AutoSize = True
        Me.chkAlwaysShowFile.Location = New System.Drawing.Point(15, 19)
        Me.chkAlwaysShowFile.Name = "chkAlwaysShowFile"
        Me.chkAlwaysShowFile.Size = New System.Drawing.Size(74, 17)
        Me.chkAlwaysShowFile.TabIndex = 0
        Me.chkAlwaysShowFile.Text = "Show files"
        Me.chkAlwaysShowFile.UseVisualStyleBackColor = True
        '
        'lblDatabasename
        '
        Me.lblDatabasename.AutoSize = True
        Me.lblDatabasename.Location = New System.Drawing.Point(133, 22)
        Me.lblDatabasename.Name = "lblDatabasename"
        Me.lblDatabasename.Size = New System.Drawing.Size(82, 13)
        Me.lblDatabasename.TabIndex = 2
        Me.lblDatabasename.Text = "Database name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Configuration Database"
        '
        'TabPracticeManagement
        '
        Me.TabPracticeManagement.Controls.Add(Me.GroupBoxWFM)
        Me.TabPracticeManagement.Controls.Add(Me.GroupBoxFileStore)
        Me.TabPracticeManagement.Controls.Add(Me.GroupBoxOptions)
        Me.TabPracticeManagement.Controls.Add(Me.GroupBox4)
        Me.TabPracticeManagement.Location = New System.Drawing.Point(4, 22)
        Me.TabPracticeManagement.Name = "TabPracticeManagement"
        Me.TabPracticeManagement.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPracticeManagement.Size = New System.Drawing.Size(606, 449)
        Me.TabPracticeManagement.TabIndex = 2
        Me.TabPracticeManagement.Text = "Practice Management"
        Me.TabPracticeManagement.UseVisualStyleBackColor = True
        '
        'GroupBoxWFM
        '
        Me.GroupBoxWFM.Controls.Add(Me.Label16)
        Me.GroupBoxWFM.Controls.Add(Me.TextBoxWFMKey)
        Me.GroupBoxWFM.Location = New System.Drawing.Point(9, 176)
        Me.GroupBoxWFM.Name = "GroupBoxWFM"
        Me.GroupBoxWFM.Size = New System.Drawing.Size(580, 51)
        Me.GroupBoxWFM.TabIndex = 12
        Me.GroupBoxWFM.TabStop = False
        Me.GroupBoxWFM.Text = "Workflow Max"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(11, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Account Key"
        Me.Label16.Visible = False
        '
        'TextBoxWFMKey
        '
        Me.TextBoxWFMKey.Location = New System.Drawing.Point(85, 16)
        Me.TextBoxWFMKey.Name = "TextBoxWFMKey"
        Me.TextBoxWFMKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxWFMKey.Size = New System.Drawing.Size(481, 20)
        Me.TextBoxWFMKey.TabIndex = 9
        '
        'GroupBoxFileStore
        '
        Me.GroupBoxFileStore.Controls.Add(Me.Label19)
        Me.GroupBoxFileStore.Controls.Add(Me.TextBoxFileStoreLocation)
        Me.GroupBoxFileStore.Controls.Add(Me.Label18)
        Me.GroupBoxFileStore.Controls.Add(Me.TextBoxFileStoreServer)
        Me.GroupBoxFileStore.Controls.Add(Me.Label17)
        Me.GroupBoxFileStore.Enabled = False
        Me.GroupBoxFileStore.Location = New System.Drawing.Point(9, 87)
        Me.GroupBoxFileStore.Name = "GroupBoxFileStore"
        Me.GroupBoxFileStore.Size = New System.Drawing.Size(580, 85)
        Me.GroupBoxFileStore.TabIndex = 7
        Me.GroupBoxFileStore.TabStop = False
        Me.GroupBoxFileStore.Text = "VALNEVIK File Store"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(292, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "e.g: c:\valnevik\data\dmfs_vpmser"
        '
        'TextBoxFileStoreLocation
        '
        Me.TextBoxFileStoreLocation.Location = New System.Drawing.Point(292, 39)
        Me.TextBoxFileStoreLocation.Name = "TextBoxFileStoreLocation"
        Me.TextBoxFileStoreLocation.Size = New System.Drawing.Size(274, 20)
        Me.TextBoxFileStoreLocation.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(290, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(98, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "File Store Location:"
        '
        'TextBoxFileStoreServer
        '
        Me.TextBoxFileStoreServer.Location = New System.Drawing.Point(11, 39)
        Me.TextBoxFileStoreServer.Name = "TextBoxFileStoreServer"
        Me.TextBoxFileStoreServer.Size = New System.Drawing.Size(274, 20)
        Me.TextBoxFileStoreServer.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "File Store Server:"
        '
        'GroupBoxOptions
        '
        Me.GroupBoxOptions.Controls.Add(Me.CheckBoxAlwaysUseFolderList)
        Me.GroupBoxOptions.Controls.Add(Me.CheckBoxUseWithClientList)
        Me.GroupBoxOptions.Location = New System.Drawing.Point(294, 17)
        Me.GroupBoxOptions.Name = "GroupBoxOptions"
        Me.GroupBoxOptions.Size = New System.Drawing.Size(295, 64)
        Me.GroupBoxOptions.TabIndex = 6
        Me.GroupBoxOptions.TabStop = False
        Me.GroupBoxOptions.Text = "Options"
        '
        'CheckBoxAlwaysUseFolderList
        '
        Me.CheckBoxAlwaysUseFolderList.AutoSize = True
        Me.CheckBoxAlwaysUseFolderList.Location = New System.Drawing.Point(15, 41)
        Me.CheckBoxAlwaysUseFolderList.Name = "CheckBoxAlwaysUseFolderList"
        Me.CheckBoxAlwaysUseFolderList.Size = New System.Drawing.Size(137, 17)
        Me.CheckBoxAlwaysUseFolderList.TabIndex = 1
        Me.CheckBoxAlwaysUseFolderList.Text = "Always use folder listing"
        Me.ToolTipHelp.SetToolTip(Me.CheckBoxAlwaysUseFolderList, "Used in conjuction with Client List")
        Me.CheckBoxAlwaysUseFolderList.UseVisualStyleBackColor = True
        '
        'CheckBoxUseWithClientList
        '
        Me.CheckBoxUseWithClientList.AutoSize = True
        Me.CheckBoxUseWithClientList.Location = New System.Drawing.Point(15, 19)
        Me.CheckBoxUseWithClientList.Name = "CheckBoxUseWithClientList"
        Me.CheckBoxUseWithClientList.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxUseWithClientList.TabIndex = 0
        Me.CheckBoxUseWithClientList.Text = "Use client list"
        Me.ToolTipHelp.SetToolTip(Me.CheckBoxUseWithClientList, "Database (DSN) / Client Data" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Must be setup with this options")
        Me.CheckBoxUseWithClientList.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblModuleSupported)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.cbxIntegrationType)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 17)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(281, 64)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Integration"
        '
        'lblModuleSupported
        '
        Me.lblModuleSupported.AutoSize = True
        Me.lblModuleSupported.ForeColor = System.Drawing.Color.Red
        Me.lblModuleSupported.Location = New System.Drawing.Point(50, 44)
        Me.lblModuleSupported.Name = "lblModuleSupported"
        Me.lblModuleSupported.Size = New System.Drawing.Size(216, 13)
        Me.lblModuleSupported.TabIndex = 2
        Me.lblModuleSupported.Text = INTEGRATIONDEFAULTWARNING
        Me.lblModuleSupported.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Type"
        '
        'cbxIntegrationType
        '
        Me.cbxIntegrationType.FormattingEnabled = True
        Me.cbxIntegrationType.Location = New System.Drawing.Point(64, 17)
        Me.cbxIntegrationType.Name = "cbxIntegrationType"
        Me.cbxIntegrationType.Size = New System.Drawing.Size(199, 21)
        Me.cbxIntegrationType.TabIndex = 0
        '
        'TabPagePortalSetup
        '
        Me.TabPagePortalSetup.Controls.Add(Me.GroupBox10)
        Me.TabPagePortalSetup.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePortalSetup.Name = "TabPagePortalSetup"
        Me.TabPagePortalSetup.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePortalSetup.Size = New System.Drawing.Size(606, 449)
        Me.TabPagePortalSetup.TabIndex = 3
        Me.TabPagePortalSetup.Text = "Portal Launcher"
        Me.TabPagePortalSetup.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Controls.Add(Me.PictureBoxPortalURL)
        Me.GroupBox10.Controls.Add(Me.Label10)
        Me.GroupBox10.Controls.Add(Me.txtPortalURL)
        Me.GroupBox10.Location = New System.Drawing.Point(10, 16)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(586, 65)
        Me.GroupBox10.TabIndex = 14
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Portal URL to launch"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(60, 41)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(152, 13)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "e.g: http(s)://contonso.com.au"
        '
        'PictureBoxPortalURL
        '
        Me.PictureBoxPortalURL.Image = CType(resources.GetObject("PictureBoxPortalURL.Image"), System.Drawing.Image)
        Me.PictureBoxPortalURL.Location = New System.Drawing.Point(563, 19)
        Me.PictureBoxPortalURL.Name = "PictureBoxPortalURL"
        Me.PictureBoxPortalURL.Size = New System.Drawing.Size(19, 19)
        Me.PictureBoxPortalURL.TabIndex = 6
        Me.PictureBoxPortalURL.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "URL"
        '
        'txtPortalURL
        '
        Me.txtPortalURL.Location = New System.Drawing.Point(60, 19)
        Me.txtPortalURL.Name = "txtPortalURL"
        Me.txtPortalURL.Size = New System.Drawing.Size(497, 20)
        Me.txtPortalURL.TabIndex = 0
        '
        'TabPageCCH
        '
        Me.TabPageCCH.Controls.Add(Me.GroupBox16)
        Me.TabPageCCH.Controls.Add(Me.GroupBoxSCMPortal)
        Me.TabPageCCH.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCCH.Name = "TabPageCCH"
        Me.TabPageCCH.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCCH.Size = New System.Drawing.Size(606, 449)
        Me.TabPageCCH.TabIndex = 4
        Me.TabPageCCH.Text = "SCM (CCH)"
        Me.TabPageCCH.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.RadioButtonDoNotNotify)
        Me.GroupBox16.Controls.Add(Me.RadioButtonAlwaysSent)
        Me.GroupBox16.Controls.Add(Me.RadioButtonPromptMe)
        Me.GroupBox16.Location = New System.Drawing.Point(11, 145)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(139, 82)
        Me.GroupBox16.TabIndex = 11
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Notification"
        '
        'RadioButtonDoNotNotify
        '
        Me.RadioButtonDoNotNotify.AutoSize = True
        Me.RadioButtonDoNotNotify.Checked = True
        Me.RadioButtonDoNotNotify.Location = New System.Drawing.Point(16, 15)
        Me.RadioButtonDoNotNotify.Name = "RadioButtonDoNotNotify"
        Me.RadioButtonDoNotNotify.Size = New System.Drawing.Size(85, 17)
        Me.RadioButtonDoNotNotify.TabIndex = 12
        Me.RadioButtonDoNotNotify.TabStop = True
        Me.RadioButtonDoNotNotify.Text = "Do not notify"
        Me.RadioButtonDoNotNotify.UseVisualStyleBackColor = True
        '
        'RadioButtonAlwaysSent
        '
        Me.RadioButtonAlwaysSent.AutoSize = True
        Me.RadioButtonAlwaysSent.Location = New System.Drawing.Point(16, 54)
        Me.RadioButtonAlwaysSent.Name = "RadioButtonAlwaysSent"
        Me.RadioButtonAlwaysSent.Size = New System.Drawing.Size(81, 17)
        Me.RadioButtonAlwaysSent.TabIndex = 1
        Me.RadioButtonAlwaysSent.Text = "Always sent"
        Me.RadioButtonAlwaysSent.UseVisualStyleBackColor = True
        '
        'RadioButtonPromptMe
        '
        Me.RadioButtonPromptMe.AutoSize = True
        Me.RadioButtonPromptMe.Location = New System.Drawing.Point(16, 35)
        Me.RadioButtonPromptMe.Name = "RadioButtonPromptMe"
        Me.RadioButtonPromptMe.Size = New System.Drawing.Size(75, 17)
        Me.RadioButtonPromptMe.TabIndex = 0
        Me.RadioButtonPromptMe.Text = "Prompt me"
        Me.RadioButtonPromptMe.UseVisualStyleBackColor = True
        '
        'GroupBoxSCMPortal
        '
        Me.GroupBoxSCMPortal.Controls.Add(Me.Label40)
        Me.GroupBoxSCMPortal.Controls.Add(Me.Label39)
        Me.GroupBoxSCMPortal.Controls.Add(Me.CheckBoxUseSCM)
        Me.GroupBoxSCMPortal.Controls.Add(Me.ButtonTestSCM)
        Me.GroupBoxSCMPortal.Controls.Add(Me.Label23)
        Me.GroupBoxSCMPortal.Controls.Add(Me.Label22)
        Me.GroupBoxSCMPortal.Controls.Add(Me.TextBoxSCMPassword)
        Me.GroupBoxSCMPortal.Controls.Add(Me.TextBoxSCMUsername)
        Me.GroupBoxSCMPortal.Controls.Add(Me.Label21)
        Me.GroupBoxSCMPortal.Controls.Add(Me.Label20)
        Me.GroupBoxSCMPortal.Controls.Add(Me.TextBoxSCMURL)
        Me.GroupBoxSCMPortal.Location = New System.Drawing.Point(11, 17)
        Me.GroupBoxSCMPortal.Name = "GroupBoxSCMPortal"
        Me.GroupBoxSCMPortal.Size = New System.Drawing.Size(582, 122)
        Me.GroupBoxSCMPortal.TabIndex = 10
        Me.GroupBoxSCMPortal.TabStop = False
        Me.GroupBoxSCMPortal.Text = "Secure Client Manager (CCH)"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Red
        Me.Label40.Location = New System.Drawing.Point(53, 85)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(11, 13)
        Me.Label40.TabIndex = 13
        Me.Label40.Text = "*"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Red
        Me.Label39.Location = New System.Drawing.Point(52, 44)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(11, 13)
        Me.Label39.TabIndex = 12
        Me.Label39.Text = "*"
        '
        'CheckBoxUseSCM
        '
        Me.CheckBoxUseSCM.AutoSize = True
        Me.CheckBoxUseSCM.Location = New System.Drawing.Point(66, 18)
        Me.CheckBoxUseSCM.Name = "CheckBoxUseSCM"
        Me.CheckBoxUseSCM.Size = New System.Drawing.Size(156, 17)
        Me.CheckBoxUseSCM.TabIndex = 8
        Me.CheckBoxUseSCM.Text = "Use Secure Client Manager"
        Me.CheckBoxUseSCM.UseVisualStyleBackColor = True
        '
        'ButtonTestSCM
        '
        Me.ButtonTestSCM.Location = New System.Drawing.Point(497, 84)
        Me.ButtonTestSCM.Name = "ButtonTestSCM"
        Me.ButtonTestSCM.Size = New System.Drawing.Size(75, 23)
        Me.ButtonTestSCM.TabIndex = 7
        Me.ButtonTestSCM.Text = "Validate"
        Me.ButtonTestSCM.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(263, 88)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Password"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(2, 88)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 13)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Username"
        '
        'TextBoxSCMPassword
        '
        Me.TextBoxSCMPassword.Location = New System.Drawing.Point(320, 84)
        Me.TextBoxSCMPassword.Name = "TextBoxSCMPassword"
        Me.TextBoxSCMPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxSCMPassword.Size = New System.Drawing.Size(171, 20)
        Me.TextBoxSCMPassword.TabIndex = 4
        '
        'TextBoxSCMUsername
        '
        Me.TextBoxSCMUsername.Location = New System.Drawing.Point(63, 84)
        Me.TextBoxSCMUsername.Name = "TextBoxSCMUsername"
        Me.TextBoxSCMUsername.Size = New System.Drawing.Size(193, 20)
        Me.TextBoxSCMUsername.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(61, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(152, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "e.g: http(s)://contonso.com.au"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(27, 45)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "URL"
        '
        'TextBoxSCMURL
        '
        Me.TextBoxSCMURL.Location = New System.Drawing.Point(63, 41)
        Me.TextBoxSCMURL.Name = "TextBoxSCMURL"
        Me.TextBoxSCMURL.Size = New System.Drawing.Size(509, 20)
        Me.TextBoxSCMURL.TabIndex = 0
        '
        'TabPageMSSP
        '
        Me.TabPageMSSP.Controls.Add(Me.GroupBox13)
        Me.TabPageMSSP.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMSSP.Name = "TabPageMSSP"
        Me.TabPageMSSP.Size = New System.Drawing.Size(606, 449)
        Me.TabPageMSSP.TabIndex = 5
        Me.TabPageMSSP.Text = "MS Sharepoint"
        Me.TabPageMSSP.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label42)
        Me.GroupBox13.Controls.Add(Me.Label41)
        Me.GroupBox13.Controls.Add(Me.GroupBox15)
        Me.GroupBox13.Controls.Add(Me.CheckBoxUseSP)
        Me.GroupBox13.Controls.Add(Me.GroupBox14)
        Me.GroupBox13.Controls.Add(Me.ButtonSPTest)
        Me.GroupBox13.Controls.Add(Me.TextBoxSPPassword)
        Me.GroupBox13.Controls.Add(Me.Label29)
        Me.GroupBox13.Controls.Add(Me.TextBoxSPUsername)
        Me.GroupBox13.Controls.Add(Me.Label28)
        Me.GroupBox13.Controls.Add(Me.Label31)
        Me.GroupBox13.Controls.Add(Me.Label27)
        Me.GroupBox13.Controls.Add(Me.TextBoxSiteURI)
        Me.GroupBox13.Location = New System.Drawing.Point(11, 18)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(582, 285)
        Me.GroupBox13.TabIndex = 16
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "MS Sharepoint"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Red
        Me.Label42.Location = New System.Drawing.Point(58, 82)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(11, 13)
        Me.Label42.TabIndex = 18
        Me.Label42.Text = "*"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Red
        Me.Label41.Location = New System.Drawing.Point(50, 41)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(11, 13)
        Me.Label41.TabIndex = 17
        Me.Label41.Text = "*"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label33)
        Me.GroupBox15.Controls.Add(Me.TextBoxUseSPCustomFolder)
        Me.GroupBox15.Controls.Add(Me.CheckBoxSPUseCustomRootFolder)
        Me.GroupBox15.Controls.Add(Me.Label32)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 115)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(563, 91)
        Me.GroupBox15.TabIndex = 17
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Custom Root Folder"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Red
        Me.Label33.Location = New System.Drawing.Point(123, 66)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(434, 13)
        Me.Label33.TabIndex = 13
        Me.Label33.Text = "(Leave blank if using Sharepoint Default Root Folder ""Documents"" or ""Share Docum" & _
    "ents"")"
        '
        'TextBoxUseSPCustomFolder
        '
        Me.TextBoxUseSPCustomFolder.Enabled = False
        Me.TextBoxUseSPCustomFolder.Location = New System.Drawing.Point(139, 44)
        Me.TextBoxUseSPCustomFolder.Name = "TextBoxUseSPCustomFolder"
        Me.TextBoxUseSPCustomFolder.Size = New System.Drawing.Size(418, 20)
        Me.TextBoxUseSPCustomFolder.TabIndex = 12
        '
        'CheckBoxSPUseCustomRootFolder
        '
        Me.CheckBoxSPUseCustomRootFolder.AutoSize = True
        Me.CheckBoxSPUseCustomRootFolder.Location = New System.Drawing.Point(8, 22)
        Me.CheckBoxSPUseCustomRootFolder.Name = "CheckBoxSPUseCustomRootFolder"
        Me.CheckBoxSPUseCustomRootFolder.Size = New System.Drawing.Size(180, 17)
        Me.CheckBoxSPUseCustomRootFolder.TabIndex = 10
        Me.CheckBoxSPUseCustomRootFolder.Text = "Use CUSTOM Document Library"
        Me.CheckBoxSPUseCustomRootFolder.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(5, 48)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(128, 13)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Custom Document Library"
        '
        'CheckBoxUseSP
        '
        Me.CheckBoxUseSP.AutoSize = True
        Me.CheckBoxUseSP.Location = New System.Drawing.Point(11, 20)
        Me.CheckBoxUseSP.Name = "CheckBoxUseSP"
        Me.CheckBoxUseSP.Size = New System.Drawing.Size(145, 17)
        Me.CheckBoxUseSP.TabIndex = 9
        Me.CheckBoxUseSP.Text = "Use Microsoft Sharepoint"
        Me.CheckBoxUseSP.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label34)
        Me.GroupBox14.Controls.Add(Me.TextBoxSPRootFolder)
        Me.GroupBox14.Controls.Add(Me.Label30)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 212)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(563, 61)
        Me.GroupBox14.TabIndex = 8
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Custom Folder Path"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Red
        Me.Label34.Location = New System.Drawing.Point(117, 41)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(285, 13)
        Me.Label34.TabIndex = 9
        Me.Label34.Text = " (Leave blank if using the Sharepoint Document root folder)"
        '
        'TextBoxSPRootFolder
        '
        Me.TextBoxSPRootFolder.Location = New System.Drawing.Point(122, 19)
        Me.TextBoxSPRootFolder.Name = "TextBoxSPRootFolder"
        Me.TextBoxSPRootFolder.Size = New System.Drawing.Size(435, 20)
        Me.TextBoxSPRootFolder.TabIndex = 8
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 23)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(108, 13)
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "\\Shared Document\"
        '
        'ButtonSPTest
        '
        Me.ButtonSPTest.Location = New System.Drawing.Point(497, 80)
        Me.ButtonSPTest.Name = "ButtonSPTest"
        Me.ButtonSPTest.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSPTest.TabIndex = 6
        Me.ButtonSPTest.Text = "Test"
        Me.ButtonSPTest.UseVisualStyleBackColor = True
        '
        'TextBoxSPPassword
        '
        Me.TextBoxSPPassword.Location = New System.Drawing.Point(338, 79)
        Me.TextBoxSPPassword.Name = "TextBoxSPPassword"
        Me.TextBoxSPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxSPPassword.Size = New System.Drawing.Size(153, 20)
        Me.TextBoxSPPassword.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(261, 83)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(53, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Password"
        '
        'TextBoxSPUsername
        '
        Me.TextBoxSPUsername.Location = New System.Drawing.Point(83, 79)
        Me.TextBoxSPUsername.Name = "TextBoxSPUsername"
        Me.TextBoxSPUsername.Size = New System.Drawing.Size(173, 20)
        Me.TextBoxSPUsername.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 83)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(55, 13)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Username"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(80, 60)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(152, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "e.g: http(s)://contonso.com.au"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 43)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(50, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Site URL"
        '
        'TextBoxSiteURI
        '
        Me.TextBoxSiteURI.Location = New System.Drawing.Point(82, 39)
        Me.TextBoxSiteURI.Name = "TextBoxSiteURI"
        Me.TextBoxSiteURI.Size = New System.Drawing.Size(490, 20)
        Me.TextBoxSiteURI.TabIndex = 0
        '
        'TabPageTopDoc
        '
        Me.TabPageTopDoc.Controls.Add(Me.GroupBoxTopDoc)
        Me.TabPageTopDoc.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTopDoc.Name = "TabPageTopDoc"
        Me.TabPageTopDoc.Size = New System.Drawing.Size(606, 449)
        Me.TabPageTopDoc.TabIndex = 6
        Me.TabPageTopDoc.Text = "TopDocs"
        Me.TabPageTopDoc.UseVisualStyleBackColor = True
        '
        'GroupBoxTopDoc
        '
        Me.GroupBoxTopDoc.Controls.Add(Me.Label44)
        Me.GroupBoxTopDoc.Controls.Add(Me.Label43)
        Me.GroupBoxTopDoc.Controls.Add(Me.Label26)
        Me.GroupBoxTopDoc.Controls.Add(Me.TextBoxTopDocPassword)
        Me.GroupBoxTopDoc.Controls.Add(Me.TextBoxTopDocUsername)
        Me.GroupBoxTopDoc.Controls.Add(Me.Label25)
        Me.GroupBoxTopDoc.Controls.Add(Me.ButtonDataMapping)
        Me.GroupBoxTopDoc.Controls.Add(Me.Label15)
        Me.GroupBoxTopDoc.Controls.Add(Me.TextBoxTopdocsKey)
        Me.GroupBoxTopDoc.Location = New System.Drawing.Point(11, 17)
        Me.GroupBoxTopDoc.Name = "GroupBoxTopDoc"
        Me.GroupBoxTopDoc.Size = New System.Drawing.Size(584, 103)
        Me.GroupBoxTopDoc.TabIndex = 11
        Me.GroupBoxTopDoc.TabStop = False
        Me.GroupBoxTopDoc.Text = "TopDocs"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Red
        Me.Label44.Location = New System.Drawing.Point(62, 47)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(11, 13)
        Me.Label44.TabIndex = 19
        Me.Label44.Text = "*"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Red
        Me.Label43.Location = New System.Drawing.Point(73, 21)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(11, 13)
        Me.Label43.TabIndex = 18
        Me.Label43.Text = "*"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(292, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 13)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Password"
        '
        'TextBoxTopDocPassword
        '
        Me.TextBoxTopDocPassword.Enabled = False
        Me.TextBoxTopDocPassword.Location = New System.Drawing.Point(351, 44)
        Me.TextBoxTopDocPassword.Name = "TextBoxTopDocPassword"
        Me.TextBoxTopDocPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxTopDocPassword.Size = New System.Drawing.Size(221, 20)
        Me.TextBoxTopDocPassword.TabIndex = 12
        '
        'TextBoxTopDocUsername
        '
        Me.TextBoxTopDocUsername.Enabled = False
        Me.TextBoxTopDocUsername.Location = New System.Drawing.Point(89, 44)
        Me.TextBoxTopDocUsername.Name = "TextBoxTopDocUsername"
        Me.TextBoxTopDocUsername.Size = New System.Drawing.Size(197, 20)
        Me.TextBoxTopDocUsername.TabIndex = 11
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 48)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(55, 13)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Username"
        '
        'ButtonDataMapping
        '
        Me.ButtonDataMapping.Enabled = False
        Me.ButtonDataMapping.Location = New System.Drawing.Point(463, 72)
        Me.ButtonDataMapping.Name = "ButtonDataMapping"
        Me.ButtonDataMapping.Size = New System.Drawing.Size(109, 23)
        Me.ButtonDataMapping.TabIndex = 9
        Me.ButtonDataMapping.Text = "Data Mapping"
        Me.ButtonDataMapping.UseVisualStyleBackColor = True
        Me.ButtonDataMapping.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 13)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Provider Key"
        '
        'TextBoxTopdocsKey
        '
        Me.TextBoxTopdocsKey.Enabled = False
        Me.TextBoxTopdocsKey.Location = New System.Drawing.Point(89, 18)
        Me.TextBoxTopdocsKey.Name = "TextBoxTopdocsKey"
        Me.TextBoxTopdocsKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxTopdocsKey.Size = New System.Drawing.Size(483, 20)
        Me.TextBoxTopdocsKey.TabIndex = 7
        '
        'TabPageFileSite
        '
        Me.TabPageFileSite.Controls.Add(Me.GroupBoxFileSiteProfile)
        Me.TabPageFileSite.Controls.Add(Me.CheckBoxInterwoven)
        Me.TabPageFileSite.Controls.Add(Me.GroupBoxInterwoven)
        Me.TabPageFileSite.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFileSite.Name = "TabPageFileSite"
        Me.TabPageFileSite.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFileSite.Size = New System.Drawing.Size(606, 449)
        Me.TabPageFileSite.TabIndex = 7
        Me.TabPageFileSite.Text = "Interwoven"
        Me.TabPageFileSite.UseVisualStyleBackColor = True
        '
        'GroupBoxFileSiteProfile
        '
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.TextBoxFileSiteCustom3)
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.Label50)
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.TextBoxFileSiteCustom2)
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.Label49)
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.RichTextBox1)
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.Label48)
        Me.GroupBoxFileSiteProfile.Controls.Add(Me.TextBoxFileSiteCustom1)
        Me.GroupBoxFileSiteProfile.Enabled = False
        Me.GroupBoxFileSiteProfile.Location = New System.Drawing.Point(288, 39)
        Me.GroupBoxFileSiteProfile.Name = "GroupBoxFileSiteProfile"
        Me.GroupBoxFileSiteProfile.Size = New System.Drawing.Size(311, 164)
        Me.GroupBoxFileSiteProfile.TabIndex = 2
        Me.GroupBoxFileSiteProfile.TabStop = False
        Me.GroupBoxFileSiteProfile.Text = "Profile"
        '
        'TextBoxFileSiteCustom3
        '
        Me.TextBoxFileSiteCustom3.Location = New System.Drawing.Point(66, 111)
        Me.TextBoxFileSiteCustom3.Name = "TextBoxFileSiteCustom3"
        Me.TextBoxFileSiteCustom3.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxFileSiteCustom3.TabIndex = 6
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(5, 115)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(48, 13)
        Me.Label50.TabIndex = 5
        Me.Label50.Text = "Custom3"
        '
        'TextBoxFileSiteCustom2
        '
        Me.TextBoxFileSiteCustom2.Location = New System.Drawing.Point(66, 86)
        Me.TextBoxFileSiteCustom2.Name = "TextBoxFileSiteCustom2"
        Me.TextBoxFileSiteCustom2.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxFileSiteCustom2.TabIndex = 4
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(5, 90)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(48, 13)
        Me.Label49.TabIndex = 3
        Me.Label49.Text = "Custom2"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.ForeColor = System.Drawing.Color.Red
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 19)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(287, 38)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = "Profile(s) will be combine with client listing to display the file listing. Use ""[" & _
    " ]"" to indicate database fields"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(5, 63)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(48, 13)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "Custom1"
        '
        'TextBoxFileSiteCustom1
        '
        Me.TextBoxFileSiteCustom1.Location = New System.Drawing.Point(66, 60)
        Me.TextBoxFileSiteCustom1.Name = "TextBoxFileSiteCustom1"
        Me.TextBoxFileSiteCustom1.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxFileSiteCustom1.TabIndex = 0
        '
        'CheckBoxInterwoven
        '
        Me.CheckBoxInterwoven.AutoSize = True
        Me.CheckBoxInterwoven.Location = New System.Drawing.Point(20, 16)
        Me.CheckBoxInterwoven.Name = "CheckBoxInterwoven"
        Me.CheckBoxInterwoven.Size = New System.Drawing.Size(101, 17)
        Me.CheckBoxInterwoven.TabIndex = 1
        Me.CheckBoxInterwoven.Text = "Use Interwoven"
        Me.CheckBoxInterwoven.UseVisualStyleBackColor = True
        '
        'GroupBoxInterwoven
        '
        Me.GroupBoxInterwoven.Controls.Add(Me.ButtonTestLogin)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label47)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label46)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label45)
        Me.GroupBoxInterwoven.Controls.Add(Me.LabelShowPassword)
        Me.GroupBoxInterwoven.Controls.Add(Me.TextBoxFileSitePassword)
        Me.GroupBoxInterwoven.Controls.Add(Me.TextBoxFileSiteLogin)
        Me.GroupBoxInterwoven.Controls.Add(Me.TextBoxFileSiteDMS)
        Me.GroupBoxInterwoven.Controls.Add(Me.TextBoxFileSiteServer)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label38)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label37)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label36)
        Me.GroupBoxInterwoven.Controls.Add(Me.Label35)
        Me.GroupBoxInterwoven.Enabled = False
        Me.GroupBoxInterwoven.Location = New System.Drawing.Point(8, 39)
        Me.GroupBoxInterwoven.Name = "GroupBoxInterwoven"
        Me.GroupBoxInterwoven.Size = New System.Drawing.Size(275, 164)
        Me.GroupBoxInterwoven.TabIndex = 0
        Me.GroupBoxInterwoven.TabStop = False
        Me.GroupBoxInterwoven.Text = "Database"
        '
        'ButtonTestLogin
        '
        Me.ButtonTestLogin.Location = New System.Drawing.Point(189, 133)
        Me.ButtonTestLogin.Name = "ButtonTestLogin"
        Me.ButtonTestLogin.Size = New System.Drawing.Size(75, 23)
        Me.ButtonTestLogin.TabIndex = 19
        Me.ButtonTestLogin.Text = "Validate"
        Me.ButtonTestLogin.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.ForeColor = System.Drawing.Color.Red
        Me.Label47.Location = New System.Drawing.Point(32, 63)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(11, 13)
        Me.Label47.TabIndex = 18
        Me.Label47.Text = "*"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Red
        Me.Label46.Location = New System.Drawing.Point(80, 37)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(11, 13)
        Me.Label46.TabIndex = 18
        Me.Label46.Text = "*"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Red
        Me.Label45.Location = New System.Drawing.Point(65, 15)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(11, 13)
        Me.Label45.TabIndex = 18
        Me.Label45.Text = "*"
        '
        'LabelShowPassword
        '
        Me.LabelShowPassword.AutoSize = True
        Me.LabelShowPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelShowPassword.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelShowPassword.Location = New System.Drawing.Point(179, 113)
        Me.LabelShowPassword.Name = "LabelShowPassword"
        Me.LabelShowPassword.Size = New System.Drawing.Size(83, 13)
        Me.LabelShowPassword.TabIndex = 8
        Me.LabelShowPassword.Text = "Show Password"
        '
        'TextBoxFileSitePassword
        '
        Me.TextBoxFileSitePassword.Location = New System.Drawing.Point(94, 86)
        Me.TextBoxFileSitePassword.Name = "TextBoxFileSitePassword"
        Me.TextBoxFileSitePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxFileSitePassword.Size = New System.Drawing.Size(174, 20)
        Me.TextBoxFileSitePassword.TabIndex = 7
        '
        'TextBoxFileSiteLogin
        '
        Me.TextBoxFileSiteLogin.Location = New System.Drawing.Point(94, 60)
        Me.TextBoxFileSiteLogin.Name = "TextBoxFileSiteLogin"
        Me.TextBoxFileSiteLogin.Size = New System.Drawing.Size(174, 20)
        Me.TextBoxFileSiteLogin.TabIndex = 6
        '
        'TextBoxFileSiteDMS
        '
        Me.TextBoxFileSiteDMS.Location = New System.Drawing.Point(94, 36)
        Me.TextBoxFileSiteDMS.Name = "TextBoxFileSiteDMS"
        Me.TextBoxFileSiteDMS.Size = New System.Drawing.Size(174, 20)
        Me.TextBoxFileSiteDMS.TabIndex = 5
        '
        'TextBoxFileSiteServer
        '
        Me.TextBoxFileSiteServer.Location = New System.Drawing.Point(94, 12)
        Me.TextBoxFileSiteServer.Name = "TextBoxFileSiteServer"
        Me.TextBoxFileSiteServer.Size = New System.Drawing.Size(174, 20)
        Me.TextBoxFileSiteServer.TabIndex = 4
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(3, 90)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(53, 13)
        Me.Label38.TabIndex = 3
        Me.Label38.Text = "Password"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 64)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(33, 13)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Login"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 40)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 13)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Database name"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(3, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(67, 13)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Server name"
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.LineColor = System.Drawing.Color.Red
        Me.TreeView1.Location = New System.Drawing.Point(15, 19)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "Node0"
        TreeNode1.Text = "Client Code"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.TreeView1.ShowNodeToolTips = True
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(554, 184)
        Me.TreeView1.TabIndex = 0
        '
        'ToolTipHelp
        '
        Me.ToolTipHelp.ToolTipTitle = "Help"
        '
        'ImageListDsnTest
        '
        Me.ImageListDsnTest.ImageStream = CType(resources.GetObject("ImageListDsnTest.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDsnTest.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDsnTest.Images.SetKeyName(0, "Error.png")
        Me.ImageListDsnTest.Images.SetKeyName(1, "checked.png")
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 499)
        Me.Controls.Add(Me.TabControlFolderStuct)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cloud Filer Administration"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GeneralTabPage.ResumeLayout(False)
        Me.GeneralTabPage.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBoxSmartPhoneFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxTabletFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBoxCloudFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBoxClientFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBoxHelpDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlFolderStuct.ResumeLayout(False)
        Me.SSTabPage.ResumeLayout(False)
        Me.SettingsGroupBox.ResumeLayout(False)
        Me.SettingsGroupBox.PerformLayout()
        Me.DatabaseViewGroup.ResumeLayout(False)
        Me.DatabaseViewGroup.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.PictureBoxConnection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPracticeManagement.ResumeLayout(False)
        Me.GroupBoxWFM.ResumeLayout(False)
        Me.GroupBoxWFM.PerformLayout()
        Me.GroupBoxFileStore.ResumeLayout(False)
        Me.GroupBoxFileStore.PerformLayout()
        Me.GroupBoxOptions.ResumeLayout(False)
        Me.GroupBoxOptions.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPagePortalSetup.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.PictureBoxPortalURL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCCH.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBoxSCMPortal.ResumeLayout(False)
        Me.GroupBoxSCMPortal.PerformLayout()
        Me.TabPageMSSP.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.TabPageTopDoc.ResumeLayout(False)
        Me.GroupBoxTopDoc.ResumeLayout(False)
        Me.GroupBoxTopDoc.PerformLayout()
        Me.TabPageFileSite.ResumeLayout(False)
        Me.TabPageFileSite.PerformLayout()
        Me.GroupBoxFileSiteProfile.ResumeLayout(False)
        Me.GroupBoxFileSiteProfile.PerformLayout()
        Me.GroupBoxInterwoven.ResumeLayout(False)
        Me.GroupBoxInterwoven.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
