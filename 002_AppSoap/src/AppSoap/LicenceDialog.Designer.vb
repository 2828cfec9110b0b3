Namespace AppSoap
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenceDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenceDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBoxRE = New System.Windows.Forms.PictureBox
        Me.PictureBoxRN = New System.Windows.Forms.PictureBox
        Me.GroupValBar = New System.Windows.Forms.GroupBox
        Me.lblValidate = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnGoValidate = New System.Windows.Forms.Button
        Me.pbValidated = New System.Windows.Forms.PictureBox
        Me.txtKey3 = New System.Windows.Forms.TextBox
        Me.txtKey2 = New System.Windows.Forms.TextBox
        Me.txtKey1 = New System.Windows.Forms.TextBox
        Me.txtRegistrantEmail = New System.Windows.Forms.TextBox
        Me.txtRegistrantName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblProductName = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.IconImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxRE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupValBar.SuspendLayout()
        CType(Me.pbValidated, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(390, 367)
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
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.PictureBoxRE)
        Me.GroupBox1.Controls.Add(Me.PictureBoxRN)
        Me.GroupBox1.Controls.Add(Me.GroupValBar)
        Me.GroupBox1.Controls.Add(Me.btnGoValidate)
        Me.GroupBox1.Controls.Add(Me.pbValidated)
        Me.GroupBox1.Controls.Add(Me.txtKey3)
        Me.GroupBox1.Controls.Add(Me.txtKey2)
        Me.GroupBox1.Controls.Add(Me.txtKey1)
        Me.GroupBox1.Controls.Add(Me.txtRegistrantEmail)
        Me.GroupBox1.Controls.Add(Me.txtRegistrantName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblProductName)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(524, 260)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Live Licence Information"
        '
        'PictureBoxRE
        '
        Me.PictureBoxRE.Location = New System.Drawing.Point(458, 88)
        Me.PictureBoxRE.Name = "PictureBoxRE"
        Me.PictureBoxRE.Size = New System.Drawing.Size(24, 27)
        Me.PictureBoxRE.TabIndex = 13
        Me.PictureBoxRE.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxRE, "Registrant E-MAil")
        '
        'PictureBoxRN
        '
        Me.PictureBoxRN.Location = New System.Drawing.Point(458, 49)
        Me.PictureBoxRN.Name = "PictureBoxRN"
        Me.PictureBoxRN.Size = New System.Drawing.Size(24, 27)
        Me.PictureBoxRN.TabIndex = 12
        Me.PictureBoxRN.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxRN, "Registrant Name")
        '
        'GroupValBar
        '
        Me.GroupValBar.Controls.Add(Me.lblValidate)
        Me.GroupValBar.Controls.Add(Me.ProgressBar1)
        Me.GroupValBar.Location = New System.Drawing.Point(6, 192)
        Me.GroupValBar.Name = "GroupValBar"
        Me.GroupValBar.Size = New System.Drawing.Size(359, 62)
        Me.GroupValBar.TabIndex = 11
        Me.GroupValBar.TabStop = False
        Me.GroupValBar.Visible = False
        '
        'lblValidate
        '
        Me.lblValidate.AutoSize = True
        Me.lblValidate.Location = New System.Drawing.Point(3, 14)
        Me.lblValidate.Name = "lblValidate"
        Me.lblValidate.Size = New System.Drawing.Size(108, 13)
        Me.lblValidate.TabIndex = 3
        Me.lblValidate.Text = "Validation in progress"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 32)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(347, 12)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 2
        '
        'btnGoValidate
        '
        Me.btnGoValidate.Location = New System.Drawing.Point(118, 165)
        Me.btnGoValidate.Name = "btnGoValidate"
        Me.btnGoValidate.Size = New System.Drawing.Size(60, 23)
        Me.btnGoValidate.TabIndex = 10
        Me.btnGoValidate.Text = "Validate"
        Me.btnGoValidate.UseVisualStyleBackColor = True
        '
        'pbValidated
        '
        Me.pbValidated.Location = New System.Drawing.Point(458, 128)
        Me.pbValidated.Name = "pbValidated"
        Me.pbValidated.Size = New System.Drawing.Size(24, 27)
        Me.pbValidated.TabIndex = 9
        Me.pbValidated.TabStop = False
        '
        'txtKey3
        '
        Me.txtKey3.Location = New System.Drawing.Point(360, 131)
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.Size = New System.Drawing.Size(91, 20)
        Me.txtKey3.TabIndex = 8
        '
        'txtKey2
        '
        Me.txtKey2.Location = New System.Drawing.Point(191, 131)
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.Size = New System.Drawing.Size(162, 20)
        Me.txtKey2.TabIndex = 7
        '
        'txtKey1
        '
        Me.txtKey1.Location = New System.Drawing.Point(118, 131)
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.Size = New System.Drawing.Size(67, 20)
        Me.txtKey1.TabIndex = 6
        '
        'txtRegistrantEmail
        '
        Me.txtRegistrantEmail.Location = New System.Drawing.Point(118, 91)
        Me.txtRegistrantEmail.Name = "txtRegistrantEmail"
        Me.txtRegistrantEmail.Size = New System.Drawing.Size(333, 20)
        Me.txtRegistrantEmail.TabIndex = 5
        '
        'txtRegistrantName
        '
        Me.txtRegistrantName.Location = New System.Drawing.Point(118, 52)
        Me.txtRegistrantName.Name = "txtRegistrantName"
        Me.txtRegistrantName.Size = New System.Drawing.Size(333, 20)
        Me.txtRegistrantName.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 135)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Licence Key"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Registrant E-Mail"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Registrant Name"
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = True
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.Location = New System.Drawing.Point(18, 21)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(125, 20)
        Me.lblProductName.TabIndex = 0
        Me.lblProductName.Text = "Product Name"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(9, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(243, 20)
        Me.TextBox1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextBox1, "Cut and past the trial licence key here")
        '
        'IconImageList
        '
        Me.IconImageList.ImageStream = CType(resources.GetObject("IconImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconImageList.Images.SetKeyName(0, "warning.png")
        Me.IconImageList.Images.SetKeyName(1, "unlock.png")
        Me.IconImageList.Images.SetKeyName(2, "Lock.png")
        Me.IconImageList.Images.SetKeyName(3, "toolbar.png")
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 271)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(261, 57)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Trial Licence Key"
        '
        'LicenceDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(547, 408)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenceDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licence Dialog"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBoxRE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupValBar.ResumeLayout(False)
        Me.GroupValBar.PerformLayout()
        CType(Me.pbValidated, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegistrantEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtRegistrantName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pbValidated As System.Windows.Forms.PictureBox
    Friend WithEvents lblValidate As System.Windows.Forms.Label
    Friend WithEvents btnGoValidate As System.Windows.Forms.Button
    Friend WithEvents GroupValBar As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxRE As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxRN As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
End Namespace
