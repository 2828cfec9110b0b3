Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SpacerLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsAccessRight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsSpacerRight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DateLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshF5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JalvoNixFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutIPortalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FolderTreeView = New System.Windows.Forms.TreeView()
        Me.gbCurrentView = New System.Windows.Forms.GroupBox()
        Me.lblNumberOfFolders = New System.Windows.Forms.Label()
        Me.lblNumberOfDocument = New System.Windows.Forms.Label()
        Me.lblCurrentView = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.DocumentDataTreeView = New System.Windows.Forms.TreeView()
        Me.GroupBoxClientDetails = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ButtonGO = New System.Windows.Forms.Button()
        Me.PictureBoxClientDetails = New System.Windows.Forms.PictureBox()
        Me.ComboBoxClientList = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblNumOfRecFromAE = New System.Windows.Forms.Label()
        Me.btnDisplayCloud = New System.Windows.Forms.Button()
        Me.btnDisplayIpadView = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonSP = New System.Windows.Forms.Button()
        Me.ButtonSCM = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonTopDocs = New System.Windows.Forms.Button()
        Me.btnPortalURL = New System.Windows.Forms.Button()
        Me.PictureBoxUpdate = New System.Windows.Forms.PictureBox()
        Me.btnCloudFiler = New System.Windows.Forms.Button()
        Me.btnJalvoNix = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnIphone = New System.Windows.Forms.Button()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipClientDetails = New System.Windows.Forms.ToolTip(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AboutCloudFilerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SoftwareUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTipDocument = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipFilter = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSelectedNode = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenReadOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTipButtons = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbCurrentView.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBoxClientDetails.SuspendLayout()
        CType(Me.PictureBoxClientDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu3.SuspendLayout()
        Me.ContextMenu1.SuspendLayout()
        Me.ContextMenu2.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.SpacerLabel, Me.TsAccessRight, Me.tsSpacerRight, Me.DateLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 766)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1457, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(39, 17)
        Me.StatusLabel.Text = "Ready"
        '
        'SpacerLabel
        '
        Me.SpacerLabel.Name = "SpacerLabel"
        Me.SpacerLabel.Size = New System.Drawing.Size(675, 17)
        Me.SpacerLabel.Spring = True
        '
        'TsAccessRight
        '
        Me.TsAccessRight.Name = "TsAccessRight"
        Me.TsAccessRight.Size = New System.Drawing.Size(0, 17)
        '
        'tsSpacerRight
        '
        Me.tsSpacerRight.Name = "tsSpacerRight"
        Me.tsSpacerRight.Size = New System.Drawing.Size(675, 17)
        Me.tsSpacerRight.Spring = True
        '
        'DateLabel
        '
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(53, 17)
        Me.DateLabel.Text = "<today>"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowMerge = False
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1457, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(89, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UToolStripMenuItem, Me.ToolStripSeparator9, Me.RefreshF5ToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'UToolStripMenuItem
        '
        Me.UToolStripMenuItem.Image = CType(resources.GetObject("UToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UToolStripMenuItem.Name = "UToolStripMenuItem"
        Me.UToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.UToolStripMenuItem.Text = "Undo"
        Me.UToolStripMenuItem.ToolTipText = "Undo only available on directory stucture integrations"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(133, 6)
        '
        'RefreshF5ToolStripMenuItem
        '
        Me.RefreshF5ToolStripMenuItem.Name = "RefreshF5ToolStripMenuItem"
        Me.RefreshF5ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.RefreshF5ToolStripMenuItem.Text = "Refresh (F5)"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserOptionsToolStripMenuItem, Me.AdminToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'UserOptionsToolStripMenuItem
        '
        Me.UserOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserSettingsToolStripMenuItem, Me.JalvoNixFolderToolStripMenuItem})
        Me.UserOptionsToolStripMenuItem.Image = CType(resources.GetObject("UserOptionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UserOptionsToolStripMenuItem.Name = "UserOptionsToolStripMenuItem"
        Me.UserOptionsToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.UserOptionsToolStripMenuItem.Text = "User Options"
        '
        'UserSettingsToolStripMenuItem
        '
        Me.UserSettingsToolStripMenuItem.Name = "UserSettingsToolStripMenuItem"
        Me.UserSettingsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.UserSettingsToolStripMenuItem.Text = "User Settings"
        '
        'JalvoNixFolderToolStripMenuItem
        '
        Me.JalvoNixFolderToolStripMenuItem.Name = "JalvoNixFolderToolStripMenuItem"
        Me.JalvoNixFolderToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.JalvoNixFolderToolStripMenuItem.Text = "Paper Buster Settings"
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.Image = CType(resources.GetObject("AdminToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.AdminToolStripMenuItem.Text = "System Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.AboutIPortalToolStripMenuItem, Me.ToolStripSeparator6, Me.UpdatesToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(170, 6)
        '
        'AboutIPortalToolStripMenuItem
        '
        Me.AboutIPortalToolStripMenuItem.Image = CType(resources.GetObject("AboutIPortalToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutIPortalToolStripMenuItem.Name = "AboutIPortalToolStripMenuItem"
        Me.AboutIPortalToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.AboutIPortalToolStripMenuItem.Text = "About Cloud Filer"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(170, 6)
        '
        'UpdatesToolStripMenuItem
        '
        Me.UpdatesToolStripMenuItem.Name = "UpdatesToolStripMenuItem"
        Me.UpdatesToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.UpdatesToolStripMenuItem.Text = "Check for updates "
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 95)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitContainer1.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SplitContainer1.Size = New System.Drawing.Size(1451, 644)
        Me.SplitContainer1.SplitterDistance = 916
        Me.SplitContainer1.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainer2.Size = New System.Drawing.Size(916, 644)
        Me.SplitContainer2.SplitterDistance = 364
        Me.SplitContainer2.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FolderTreeView, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gbCurrentView, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(364, 644)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'FolderTreeView
        '
        Me.FolderTreeView.AllowDrop = True
        Me.FolderTreeView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FolderTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderTreeView.FullRowSelect = True
        Me.FolderTreeView.HideSelection = False
        Me.FolderTreeView.ItemHeight = 20
        Me.FolderTreeView.Location = New System.Drawing.Point(3, 3)
        Me.FolderTreeView.Name = "FolderTreeView"
        Me.FolderTreeView.ShowNodeToolTips = True
        Me.FolderTreeView.Size = New System.Drawing.Size(358, 593)
        Me.FolderTreeView.TabIndex = 0
        '
        'gbCurrentView
        '
        Me.gbCurrentView.Controls.Add(Me.lblNumberOfFolders)
        Me.gbCurrentView.Controls.Add(Me.lblNumberOfDocument)
        Me.gbCurrentView.Controls.Add(Me.lblCurrentView)
        Me.gbCurrentView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCurrentView.Location = New System.Drawing.Point(3, 602)
        Me.gbCurrentView.Name = "gbCurrentView"
        Me.gbCurrentView.Size = New System.Drawing.Size(358, 39)
        Me.gbCurrentView.TabIndex = 1
        Me.gbCurrentView.TabStop = False
        Me.gbCurrentView.Text = "Current View"
        '
        'lblNumberOfFolders
        '
        Me.lblNumberOfFolders.AutoSize = True
        Me.lblNumberOfFolders.Location = New System.Drawing.Point(265, 19)
        Me.lblNumberOfFolders.Name = "lblNumberOfFolders"
        Me.lblNumberOfFolders.Size = New System.Drawing.Size(50, 13)
        Me.lblNumberOfFolders.TabIndex = 2
        Me.lblNumberOfFolders.Text = "Folder(s):"
        '
        'lblNumberOfDocument
        '
        Me.lblNumberOfDocument.AutoSize = True
        Me.lblNumberOfDocument.Location = New System.Drawing.Point(165, 19)
        Me.lblNumberOfDocument.Name = "lblNumberOfDocument"
        Me.lblNumberOfDocument.Size = New System.Drawing.Size(37, 13)
        Me.lblNumberOfDocument.TabIndex = 1
        Me.lblNumberOfDocument.Text = "File(s):"
        '
        'lblCurrentView
        '
        Me.lblCurrentView.AutoSize = True
        Me.lblCurrentView.Location = New System.Drawing.Point(7, 19)
        Me.lblCurrentView.Name = "lblCurrentView"
        Me.lblCurrentView.Size = New System.Drawing.Size(49, 13)
        Me.lblCurrentView.TabIndex = 0
        Me.lblCurrentView.Text = "-- none --"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.DocumentDataTreeView, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBoxClientDetails, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox2, 0, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.663865!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.33614!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(548, 644)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'DocumentDataTreeView
        '
        Me.DocumentDataTreeView.AllowDrop = True
        Me.DocumentDataTreeView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DocumentDataTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentDataTreeView.FullRowSelect = True
        Me.DocumentDataTreeView.HideSelection = False
        Me.DocumentDataTreeView.ItemHeight = 20
        Me.DocumentDataTreeView.Location = New System.Drawing.Point(3, 61)
        Me.DocumentDataTreeView.Name = "DocumentDataTreeView"
        Me.DocumentDataTreeView.ShowNodeToolTips = True
        Me.DocumentDataTreeView.Size = New System.Drawing.Size(542, 537)
        Me.DocumentDataTreeView.TabIndex = 0
        '
        'GroupBoxClientDetails
        '
        Me.GroupBoxClientDetails.Controls.Add(Me.Button3)
        Me.GroupBoxClientDetails.Controls.Add(Me.ButtonGO)
        Me.GroupBoxClientDetails.Controls.Add(Me.PictureBoxClientDetails)
        Me.GroupBoxClientDetails.Controls.Add(Me.ComboBoxClientList)
        Me.GroupBoxClientDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxClientDetails.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxClientDetails.Name = "GroupBoxClientDetails"
        Me.GroupBoxClientDetails.Size = New System.Drawing.Size(542, 52)
        Me.GroupBoxClientDetails.TabIndex = 2
        Me.GroupBoxClientDetails.TabStop = False
        Me.GroupBoxClientDetails.Text = "Client Details"
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button3.Location = New System.Drawing.Point(454, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(31, 23)
        Me.Button3.TabIndex = 3
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ButtonGO
        '
        Me.ButtonGO.Location = New System.Drawing.Point(420, 18)
        Me.ButtonGO.Name = "ButtonGO"
        Me.ButtonGO.Size = New System.Drawing.Size(31, 23)
        Me.ButtonGO.TabIndex = 2
        Me.ButtonGO.Text = "Go"
        Me.ButtonGO.UseVisualStyleBackColor = True
        '
        'PictureBoxClientDetails
        '
        Me.PictureBoxClientDetails.Image = CType(resources.GetObject("PictureBoxClientDetails.Image"), System.Drawing.Image)
        Me.PictureBoxClientDetails.Location = New System.Drawing.Point(496, 11)
        Me.PictureBoxClientDetails.Name = "PictureBoxClientDetails"
        Me.PictureBoxClientDetails.Size = New System.Drawing.Size(32, 32)
        Me.PictureBoxClientDetails.TabIndex = 1
        Me.PictureBoxClientDetails.TabStop = False
        '
        'ComboBoxClientList
        '
        Me.ComboBoxClientList.FormattingEnabled = True
        Me.ComboBoxClientList.Location = New System.Drawing.Point(9, 20)
        Me.ComboBoxClientList.Name = "ComboBoxClientList"
        Me.ComboBoxClientList.Size = New System.Drawing.Size(405, 21)
        Me.ComboBoxClientList.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnRefresh)
        Me.GroupBox2.Controls.Add(Me.lblNumOfRecFromAE)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 604)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(542, 37)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(436, 11)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(61, 22)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'lblNumOfRecFromAE
        '
        Me.lblNumOfRecFromAE.AutoSize = True
        Me.lblNumOfRecFromAE.Location = New System.Drawing.Point(6, 17)
        Me.lblNumOfRecFromAE.Name = "lblNumOfRecFromAE"
        Me.lblNumOfRecFromAE.Size = New System.Drawing.Size(97, 13)
        Me.lblNumOfRecFromAE.TabIndex = 1
        Me.lblNumOfRecFromAE.Text = "Number of records:"
        Me.lblNumOfRecFromAE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDisplayCloud
        '
        Me.btnDisplayCloud.BackgroundImage = CType(resources.GetObject("btnDisplayCloud.BackgroundImage"), System.Drawing.Image)
        Me.btnDisplayCloud.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDisplayCloud.Location = New System.Drawing.Point(16, 0)
        Me.btnDisplayCloud.Name = "btnDisplayCloud"
        Me.btnDisplayCloud.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnDisplayCloud.Size = New System.Drawing.Size(85, 85)
        Me.btnDisplayCloud.TabIndex = 0
        Me.btnDisplayCloud.Tag = "Cloud local document folder"
        Me.btnDisplayCloud.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDisplayCloud.UseVisualStyleBackColor = True
        '
        'btnDisplayIpadView
        '
        Me.btnDisplayIpadView.BackColor = System.Drawing.Color.White
        Me.btnDisplayIpadView.BackgroundImage = CType(resources.GetObject("btnDisplayIpadView.BackgroundImage"), System.Drawing.Image)
        Me.btnDisplayIpadView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDisplayIpadView.Location = New System.Drawing.Point(104, 0)
        Me.btnDisplayIpadView.Name = "btnDisplayIpadView"
        Me.btnDisplayIpadView.Size = New System.Drawing.Size(85, 85)
        Me.btnDisplayIpadView.TabIndex = 1
        Me.btnDisplayIpadView.Tag = "Tablet local document folder"
        Me.btnDisplayIpadView.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDisplayIpadView.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "FolderBoth.png")
        Me.ImageList1.Images.SetKeyName(1, "Portal.png")
        Me.ImageList1.Images.SetKeyName(2, "FolderGray.png")
        Me.ImageList1.Images.SetKeyName(3, "MobileDevice16x16.png")
        Me.ImageList1.Images.SetKeyName(4, "Paper Buster_small.png")
        Me.ImageList1.Images.SetKeyName(5, "iPhone16x16.png")
        Me.ImageList1.Images.SetKeyName(6, "Folder.png")
        Me.ImageList1.Images.SetKeyName(7, "DocNotFound.png")
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(1458, 101)
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1457, 742)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.ButtonSP)
        Me.Panel1.Controls.Add(Me.ButtonSCM)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.PictureBoxUpdate)
        Me.Panel1.Controls.Add(Me.btnCloudFiler)
        Me.Panel1.Controls.Add(Me.btnJalvoNix)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnIphone)
        Me.Panel1.Controls.Add(Me.btnDisplayIpadView)
        Me.Panel1.Controls.Add(Me.btnDisplayCloud)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1451, 86)
        Me.Panel1.TabIndex = 3
        '
        'ButtonSP
        '
        Me.ButtonSP.BackColor = System.Drawing.Color.White
        Me.ButtonSP.Image = CType(resources.GetObject("ButtonSP.Image"), System.Drawing.Image)
        Me.ButtonSP.Location = New System.Drawing.Point(456, 0)
        Me.ButtonSP.Name = "ButtonSP"
        Me.ButtonSP.Size = New System.Drawing.Size(85, 85)
        Me.ButtonSP.TabIndex = 14
        Me.ButtonSP.Tag = "Display microsoft sharepoint document listing"
        Me.ButtonSP.UseVisualStyleBackColor = False
        '
        'ButtonSCM
        '
        Me.ButtonSCM.BackColor = System.Drawing.Color.White
        Me.ButtonSCM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonSCM.Image = CType(resources.GetObject("ButtonSCM.Image"), System.Drawing.Image)
        Me.ButtonSCM.Location = New System.Drawing.Point(368, 0)
        Me.ButtonSCM.Name = "ButtonSCM"
        Me.ButtonSCM.Size = New System.Drawing.Size(85, 85)
        Me.ButtonSCM.TabIndex = 13
        Me.ButtonSCM.Tag = "Secure Client Manager (SCM)"
        Me.ButtonSCM.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonTopDocs)
        Me.GroupBox1.Controls.Add(Me.btnPortalURL)
        Me.GroupBox1.Location = New System.Drawing.Point(918, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(355, 79)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Portal Launcher"
        '
        'ButtonTopDocs
        '
        Me.ButtonTopDocs.BackColor = System.Drawing.Color.White
        Me.ButtonTopDocs.Image = CType(resources.GetObject("ButtonTopDocs.Image"), System.Drawing.Image)
        Me.ButtonTopDocs.Location = New System.Drawing.Point(65, 18)
        Me.ButtonTopDocs.Name = "ButtonTopDocs"
        Me.ButtonTopDocs.Size = New System.Drawing.Size(55, 55)
        Me.ButtonTopDocs.TabIndex = 9
        Me.ButtonTopDocs.Tag = "Launch TopDoc Portal web site"
        Me.ButtonTopDocs.UseVisualStyleBackColor = False
        '
        'btnPortalURL
        '
        Me.btnPortalURL.BackColor = System.Drawing.Color.White
        Me.btnPortalURL.BackgroundImage = CType(resources.GetObject("btnPortalURL.BackgroundImage"), System.Drawing.Image)
        Me.btnPortalURL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPortalURL.Location = New System.Drawing.Point(6, 18)
        Me.btnPortalURL.Name = "btnPortalURL"
        Me.btnPortalURL.Size = New System.Drawing.Size(55, 55)
        Me.btnPortalURL.TabIndex = 8
        Me.btnPortalURL.Tag = "Launch Nimbus portal web site"
        Me.btnPortalURL.UseVisualStyleBackColor = False
        '
        'PictureBoxUpdate
        '
        Me.PictureBoxUpdate.Image = CType(resources.GetObject("PictureBoxUpdate.Image"), System.Drawing.Image)
        Me.PictureBoxUpdate.Location = New System.Drawing.Point(1346, 3)
        Me.PictureBoxUpdate.Name = "PictureBoxUpdate"
        Me.PictureBoxUpdate.Size = New System.Drawing.Size(15, 15)
        Me.PictureBoxUpdate.TabIndex = 9
        Me.PictureBoxUpdate.TabStop = False
        '
        'btnCloudFiler
        '
        Me.btnCloudFiler.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloudFiler.BackgroundImage = CType(resources.GetObject("btnCloudFiler.BackgroundImage"), System.Drawing.Image)
        Me.btnCloudFiler.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCloudFiler.Location = New System.Drawing.Point(1367, 0)
        Me.btnCloudFiler.Name = "btnCloudFiler"
        Me.btnCloudFiler.Size = New System.Drawing.Size(85, 85)
        Me.btnCloudFiler.TabIndex = 7
        Me.btnCloudFiler.Tag = "Go to Example Software web site"
        Me.btnCloudFiler.UseVisualStyleBackColor = True
        '
        'btnJalvoNix
        '
        Me.btnJalvoNix.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnJalvoNix.Image = CType(resources.GetObject("btnJalvoNix.Image"), System.Drawing.Image)
        Me.btnJalvoNix.Location = New System.Drawing.Point(280, 0)
        Me.btnJalvoNix.Name = "btnJalvoNix"
        Me.btnJalvoNix.Size = New System.Drawing.Size(85, 85)
        Me.btnJalvoNix.TabIndex = 6
        Me.btnJalvoNix.Tag = "Paper Buster"
        Me.btnJalvoNix.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"), System.Drawing.Image)
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Location = New System.Drawing.Point(1279, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(85, 85)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Tag = "About Cloud Filer"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnIphone
        '
        Me.btnIphone.BackgroundImage = CType(resources.GetObject("btnIphone.BackgroundImage"), System.Drawing.Image)
        Me.btnIphone.Location = New System.Drawing.Point(192, 0)
        Me.btnIphone.Name = "btnIphone"
        Me.btnIphone.Size = New System.Drawing.Size(85, 85)
        Me.btnIphone.TabIndex = 3
        Me.btnIphone.Tag = "Smart Phone local document folder"
        Me.btnIphone.UseVisualStyleBackColor = True
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "MobileDevice16x20.png")
        Me.ImageList2.Images.SetKeyName(1, "FolderPortal.png")
        Me.ImageList2.Images.SetKeyName(2, "FolderBoth.png")
        Me.ImageList2.Images.SetKeyName(3, "Folder.png")
        '
        'ToolTipClientDetails
        '
        Me.ToolTipClientDetails.ToolTipTitle = "   Client Details"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenu3
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "CloudFiler powered by Example Software"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenu3
        '
        Me.ContextMenu3.AllowMerge = False
        Me.ContextMenu3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContextMenu3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutCloudFilerToolStripMenuItem, Me.ToolStripSeparator3, Me.SoftwareUpdateToolStripMenuItem, Me.ToolStripSeparator4, Me.ExitToolStripMenuItem1})
        Me.ContextMenu3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ContextMenu3.Name = "ContextMenuStrip1"
        Me.ContextMenu3.Size = New System.Drawing.Size(168, 82)
        '
        'AboutCloudFilerToolStripMenuItem
        '
        Me.AboutCloudFilerToolStripMenuItem.Name = "AboutCloudFilerToolStripMenuItem"
        Me.AboutCloudFilerToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AboutCloudFilerToolStripMenuItem.Text = "About Cloud Filer"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(164, 6)
        '
        'SoftwareUpdateToolStripMenuItem
        '
        Me.SoftwareUpdateToolStripMenuItem.Name = "SoftwareUpdateToolStripMenuItem"
        Me.SoftwareUpdateToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.SoftwareUpdateToolStripMenuItem.Text = "Software Update"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(164, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(167, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'ToolTipDocument
        '
        Me.ToolTipDocument.ToolTipTitle = "  Document Profile"
        '
        'ToolTipSelectedNode
        '
        Me.ToolTipSelectedNode.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ToolTipSelectedNode.ForeColor = System.Drawing.Color.Red
        Me.ToolTipSelectedNode.OwnerDraw = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.AllowMerge = False
        Me.ContextMenu1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContextMenu1.DropShadowEnabled = False
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenReadOnlyToolStripMenuItem, Me.ToolStripSeparator5, Me.ImportDocumentToolStripMenuItem, Me.NewFolderToolStripMenuItem, Me.ToolStripSeparator7, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.PrintToolStripMenuItem, Me.ToolStripSeparator8, Me.PropertiesToolStripMenuItem})
        Me.ContextMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ContextMenu1.Name = "ContextMenuStrip1"
        Me.ContextMenu1.Size = New System.Drawing.Size(170, 176)
        '
        'OpenReadOnlyToolStripMenuItem
        '
        Me.OpenReadOnlyToolStripMenuItem.Name = "OpenReadOnlyToolStripMenuItem"
        Me.OpenReadOnlyToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.OpenReadOnlyToolStripMenuItem.Text = "Open (Read Only)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(166, 6)
        '
        'ImportDocumentToolStripMenuItem
        '
        Me.ImportDocumentToolStripMenuItem.Name = "ImportDocumentToolStripMenuItem"
        Me.ImportDocumentToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ImportDocumentToolStripMenuItem.Text = "Import Document"
        '
        'NewFolderToolStripMenuItem
        '
        Me.NewFolderToolStripMenuItem.Name = "NewFolderToolStripMenuItem"
        Me.NewFolderToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.NewFolderToolStripMenuItem.Text = "New Folder"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(166, 6)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(166, 6)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'ContextMenu2
        '
        Me.ContextMenu2.AllowMerge = False
        Me.ContextMenu2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContextMenu2.DropShadowEnabled = False
        Me.ContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyDocumentToolStripMenuItem, Me.PasteDocumentToolStripMenuItem})
        Me.ContextMenu2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ContextMenu2.Name = "ContextMenuStrip1"
        Me.ContextMenu2.Size = New System.Drawing.Size(162, 48)
        '
        'CopyDocumentToolStripMenuItem
        '
        Me.CopyDocumentToolStripMenuItem.Name = "CopyDocumentToolStripMenuItem"
        Me.CopyDocumentToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CopyDocumentToolStripMenuItem.Text = "Copy Document"
        '
        'PasteDocumentToolStripMenuItem
        '
        Me.PasteDocumentToolStripMenuItem.Name = "PasteDocumentToolStripMenuItem"
        Me.PasteDocumentToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PasteDocumentToolStripMenuItem.Text = "Paste Document"
        '
        'ToolTipButtons
        '
        Me.ToolTipButtons.AutomaticDelay = 100
        Me.ToolTipButtons.AutoPopDelay = 1000
        Me.ToolTipButtons.InitialDelay = 100
        Me.ToolTipButtons.ReshowDelay = 10
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1457, 788)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cloud Filer V2 by Example Software - Your cloud solutions partners"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbCurrentView.ResumeLayout(False)
        Me.gbCurrentView.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBoxClientDetails.ResumeLayout(False)
        CType(Me.PictureBoxClientDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBoxUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu3.ResumeLayout(False)
        Me.ContextMenu1.ResumeLayout(False)
        Me.ContextMenu2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
