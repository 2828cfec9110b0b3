<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JalvoNixTypeDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lbJalvoNixTypes = New System.Windows.Forms.ListBox()
        Me.gbJalvoNixFolder = New System.Windows.Forms.GroupBox()
        Me.rbToBeFiledFolder = New System.Windows.Forms.RadioButton()
        Me.rbToBeSplitFolder = New System.Windows.Forms.RadioButton()
        Me.ToolTipToBeFolder = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbJalvoNixFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(223, 139)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(157, 32)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(5, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(83, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'lbJalvoNixTypes
        '
        Me.lbJalvoNixTypes.FormattingEnabled = True
        Me.lbJalvoNixTypes.Location = New System.Drawing.Point(9, 12)
        Me.lbJalvoNixTypes.Name = "lbJalvoNixTypes"
        Me.lbJalvoNixTypes.Size = New System.Drawing.Size(191, 160)
        Me.lbJalvoNixTypes.TabIndex = 1
        '
        'gbJalvoNixFolder
        '
        Me.gbJalvoNixFolder.Controls.Add(Me.rbToBeFiledFolder)
        Me.gbJalvoNixFolder.Controls.Add(Me.rbToBeSplitFolder)
        Me.gbJalvoNixFolder.Enabled = False
        Me.gbJalvoNixFolder.Location = New System.Drawing.Point(206, 12)
        Me.gbJalvoNixFolder.Name = "gbJalvoNixFolder"
        Me.gbJalvoNixFolder.Size = New System.Drawing.Size(174, 80)
        Me.gbJalvoNixFolder.TabIndex = 2
        Me.gbJalvoNixFolder.TabStop = False
        Me.gbJalvoNixFolder.Text = "Paper Buster Folder"
        '
        'rbToBeFiledFolder
        '
        Me.rbToBeFiledFolder.AutoSize = True
        Me.rbToBeFiledFolder.Location = New System.Drawing.Point(11, 44)
        Me.rbToBeFiledFolder.Name = "rbToBeFiledFolder"
        Me.rbToBeFiledFolder.Size = New System.Drawing.Size(76, 17)
        Me.rbToBeFiledFolder.TabIndex = 1
        Me.rbToBeFiledFolder.TabStop = True
        Me.rbToBeFiledFolder.Text = "ToBe Filed"
        Me.rbToBeFiledFolder.UseVisualStyleBackColor = True
        '
        'rbToBeSplitFolder
        '
        Me.rbToBeSplitFolder.AutoSize = True
        Me.rbToBeSplitFolder.Location = New System.Drawing.Point(11, 20)
        Me.rbToBeSplitFolder.Name = "rbToBeSplitFolder"
        Me.rbToBeSplitFolder.Size = New System.Drawing.Size(74, 17)
        Me.rbToBeSplitFolder.TabIndex = 0
        Me.rbToBeSplitFolder.TabStop = True
        Me.rbToBeSplitFolder.Text = "ToBe Split"
        Me.ToolTipToBeFolder.SetToolTip(Me.rbToBeSplitFolder, "Test")
        Me.rbToBeSplitFolder.UseVisualStyleBackColor = True
        '
        'JalvoNixTypeDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(392, 186)
        Me.Controls.Add(Me.gbJalvoNixFolder)
        Me.Controls.Add(Me.lbJalvoNixTypes)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JalvoNixTypeDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paper Buster"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbJalvoNixFolder.ResumeLayout(False)
        Me.gbJalvoNixFolder.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lbJalvoNixTypes As System.Windows.Forms.ListBox
    Friend WithEvents gbJalvoNixFolder As System.Windows.Forms.GroupBox
    Friend WithEvents rbToBeFiledFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rbToBeSplitFolder As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTipToBeFolder As System.Windows.Forms.ToolTip
End Class
