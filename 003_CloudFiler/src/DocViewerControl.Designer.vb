<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocViewerControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.DocWebBrowser = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'DocWebBrowser
        '
        Me.DocWebBrowser.AllowNavigation = False
        Me.DocWebBrowser.AllowWebBrowserDrop = False
        Me.DocWebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocWebBrowser.IsWebBrowserContextMenuEnabled = False
        Me.DocWebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.DocWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.DocWebBrowser.Name = "DocWebBrowser"
        Me.DocWebBrowser.ScriptErrorsSuppressed = True
        Me.DocWebBrowser.Size = New System.Drawing.Size(150, 150)
        Me.DocWebBrowser.TabIndex = 0
        Me.DocWebBrowser.WebBrowserShortcutsEnabled = False
        '
        'DocViewerControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DocWebBrowser)
        Me.Name = "DocViewerControl"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DocWebBrowser As System.Windows.Forms.WebBrowser

End Class
