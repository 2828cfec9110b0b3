<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClientSearchDialog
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClientSearchDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.GroupBoxCloud = New System.Windows.Forms.GroupBox()
        Me.btnFindCloud = New System.Windows.Forms.Button()
        Me.GroupBoxLocal = New System.Windows.Forms.GroupBox()
        Me.btnFindLocal = New System.Windows.Forms.Button()
        Me.txtLookupText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListViewLocal = New System.Windows.Forms.ListView()
        Me.FolderImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ListViewCloud = New System.Windows.Forms.ListView()
        Me.ToolTipSelection = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxCloud.SuspendLayout()
        Me.GroupBoxLocal.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(520, 438)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Open"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Controls.Add(Me.GroupBoxCloud)
        Me.GroupBox1.Controls.Add(Me.GroupBoxLocal)
        Me.GroupBox1.Controls.Add(Me.txtLookupText)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(651, 413)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Client\Contact Search"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(570, 22)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'GroupBoxCloud
        '
        Me.GroupBoxCloud.Controls.Add(Me.ListViewCloud)
        Me.GroupBoxCloud.Controls.Add(Me.btnFindCloud)
        Me.GroupBoxCloud.Location = New System.Drawing.Point(331, 50)
        Me.GroupBoxCloud.Name = "GroupBoxCloud"
        Me.GroupBoxCloud.Size = New System.Drawing.Size(314, 348)
        Me.GroupBoxCloud.TabIndex = 6
        Me.GroupBoxCloud.TabStop = False
        Me.GroupBoxCloud.Text = "Cloud"
        '
        'btnFindCloud
        '
        Me.btnFindCloud.Location = New System.Drawing.Point(120, 315)
        Me.btnFindCloud.Name = "btnFindCloud"
        Me.btnFindCloud.Size = New System.Drawing.Size(75, 23)
        Me.btnFindCloud.TabIndex = 1
        Me.btnFindCloud.Text = "Let me find it"
        Me.btnFindCloud.UseVisualStyleBackColor = True
        '
        'GroupBoxLocal
        '
        Me.GroupBoxLocal.Controls.Add(Me.ListViewLocal)
        Me.GroupBoxLocal.Controls.Add(Me.btnFindLocal)
        Me.GroupBoxLocal.Location = New System.Drawing.Point(10, 50)
        Me.GroupBoxLocal.Name = "GroupBoxLocal"
        Me.GroupBoxLocal.Size = New System.Drawing.Size(314, 348)
        Me.GroupBoxLocal.TabIndex = 5
        Me.GroupBoxLocal.TabStop = False
        Me.GroupBoxLocal.Text = "Local"
        '
        'btnFindLocal
        '
        Me.btnFindLocal.Location = New System.Drawing.Point(120, 315)
        Me.btnFindLocal.Name = "btnFindLocal"
        Me.btnFindLocal.Size = New System.Drawing.Size(75, 23)
        Me.btnFindLocal.TabIndex = 5
        Me.btnFindLocal.Text = "Let me find it"
        Me.btnFindLocal.UseVisualStyleBackColor = True
        '
        'txtLookupText
        '
        Me.txtLookupText.Location = New System.Drawing.Point(70, 22)
        Me.txtLookupText.Name = "txtLookupText"
        Me.txtLookupText.Size = New System.Drawing.Size(494, 20)
        Me.txtLookupText.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Keywords:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 433)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please select 1 (One) folder from each folder list above."
        '
        'ListViewLocal
        '
        Me.ListViewLocal.FullRowSelect = True
        Me.ListViewLocal.HideSelection = False
        Me.ListViewLocal.LargeImageList = Me.FolderImageList
        Me.ListViewLocal.Location = New System.Drawing.Point(7, 19)
        Me.ListViewLocal.Margin = New System.Windows.Forms.Padding(5)
        Me.ListViewLocal.MultiSelect = False
        Me.ListViewLocal.Name = "ListViewLocal"
        Me.ListViewLocal.Size = New System.Drawing.Size(301, 290)
        Me.ListViewLocal.SmallImageList = Me.FolderImageList
        Me.ListViewLocal.TabIndex = 6
        Me.ListViewLocal.UseCompatibleStateImageBehavior = False
        '
        'FolderImageList
        '
        Me.FolderImageList.ImageStream = CType(resources.GetObject("FolderImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FolderImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.FolderImageList.Images.SetKeyName(0, "Folder.png")
        '
        'ListViewCloud
        '
        Me.ListViewCloud.HideSelection = False
        Me.ListViewCloud.LargeImageList = Me.FolderImageList
        Me.ListViewCloud.Location = New System.Drawing.Point(7, 19)
        Me.ListViewCloud.Margin = New System.Windows.Forms.Padding(5)
        Me.ListViewCloud.MultiSelect = False
        Me.ListViewCloud.Name = "ListViewCloud"
        Me.ListViewCloud.Size = New System.Drawing.Size(301, 290)
        Me.ListViewCloud.SmallImageList = Me.FolderImageList
        Me.ListViewCloud.TabIndex = 2
        Me.ListViewCloud.UseCompatibleStateImageBehavior = False
        '
        'ClientSearchDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(678, 479)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClientSearchDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxCloud.ResumeLayout(False)
        Me.GroupBoxLocal.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLookupText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxCloud As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxLocal As System.Windows.Forms.GroupBox
    Friend WithEvents btnFindCloud As System.Windows.Forms.Button
    Friend WithEvents btnFindLocal As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListViewLocal As System.Windows.Forms.ListView
    Friend WithEvents FolderImageList As System.Windows.Forms.ImageList
    Friend WithEvents ListViewCloud As System.Windows.Forms.ListView
    Friend WithEvents ToolTipSelection As System.Windows.Forms.ToolTip

End Class
