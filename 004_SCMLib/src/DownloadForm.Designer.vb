<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ButtonBrowse = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxDestinationpath = New System.Windows.Forms.TextBox()
        Me.ButtonCommence = New System.Windows.Forms.Button()
        Me.LabelCurrentProcessedFile = New System.Windows.Forms.Label()
        Me.ErrorProviderNoPath = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBoxDisplay = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProviderNoPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.ButtonBrowse)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBoxDestinationpath)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(502, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select destination folder"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Download Progress"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 80)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(487, 12)
        Me.ProgressBar1.TabIndex = 3
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.Location = New System.Drawing.Point(445, 22)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(51, 23)
        Me.ButtonBrowse.TabIndex = 2
        Me.ButtonBrowse.Text = "..."
        Me.ButtonBrowse.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Path"
        '
        'TextBoxDestinationpath
        '
        Me.TextBoxDestinationpath.Location = New System.Drawing.Point(41, 23)
        Me.TextBoxDestinationpath.Name = "TextBoxDestinationpath"
        Me.TextBoxDestinationpath.Size = New System.Drawing.Size(397, 20)
        Me.TextBoxDestinationpath.TabIndex = 0
        '
        'ButtonCommence
        '
        Me.ButtonCommence.Location = New System.Drawing.Point(439, 118)
        Me.ButtonCommence.Name = "ButtonCommence"
        Me.ButtonCommence.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCommence.TabIndex = 1
        Me.ButtonCommence.Text = "Start"
        Me.ButtonCommence.UseVisualStyleBackColor = True
        '
        'LabelCurrentProcessedFile
        '
        Me.LabelCurrentProcessedFile.AutoSize = True
        Me.LabelCurrentProcessedFile.Location = New System.Drawing.Point(21, 118)
        Me.LabelCurrentProcessedFile.Name = "LabelCurrentProcessedFile"
        Me.LabelCurrentProcessedFile.Size = New System.Drawing.Size(68, 13)
        Me.LabelCurrentProcessedFile.TabIndex = 2
        Me.LabelCurrentProcessedFile.Text = "<current file>"
        '
        'ErrorProviderNoPath
        '
        Me.ErrorProviderNoPath.ContainerControl = Me
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextBoxDisplay)
        Me.Panel1.Location = New System.Drawing.Point(12, 151)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(502, 470)
        Me.Panel1.TabIndex = 3
        '
        'TextBoxDisplay
        '
        Me.TextBoxDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxDisplay.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxDisplay.Multiline = True
        Me.TextBoxDisplay.Name = "TextBoxDisplay"
        Me.TextBoxDisplay.ReadOnly = True
        Me.TextBoxDisplay.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxDisplay.Size = New System.Drawing.Size(502, 470)
        Me.TextBoxDisplay.TabIndex = 0
        '
        'DownloadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 624)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelCurrentProcessedFile)
        Me.Controls.Add(Me.ButtonCommence)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DownloadForm"
        Me.Text = "Download Path"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProviderNoPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonBrowse As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDestinationpath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCommence As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelCurrentProcessedFile As System.Windows.Forms.Label
    Friend WithEvents ErrorProviderNoPath As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBoxDisplay As System.Windows.Forms.TextBox
End Class
