''' <summary>
''' The About box: product, version, copyright, company and description from the assembly
''' information.
''' </summary>
Public NotInheritable Class AboutFolderMate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The button's result is Cancel and it is both AcceptButton and CancelButton, so Enter, Esc
    ''' and a click all close the box, and ShowDialog returns Cancel every time.
    ''' </summary>
    Private WithEvents OKButton As New Button With {.Text = "&OK", .DialogResult = Windows.Forms.DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Location = New Point(317, 218)}
    Private LabelText As New Label With {.Location = New Point(12, 12), .Size = New Size(380, 80)}
    Private TextBoxDescription As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Location = New Point(12, 100), .Size = New Size(380, 110)}

    ''' <summary>
    ''' The layout is built here in code. The box is fixed-size, has no minimize or maximize button,
    ''' and opens centred over its owner.
    ''' </summary>
    Public Sub New()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(404, 253)
        Me.Controls.AddRange(New Control() {LabelText, TextBoxDescription, OKButton})
        Me.AcceptButton = OKButton
        Me.CancelButton = OKButton
    End Sub

    Private Sub AboutFolderMate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        LabelText.Text = My.Application.Info.ProductName & vbNewLine & _
            String.Format("Version {0}", My.Application.Info.Version.ToString) & vbNewLine & _
            My.Application.Info.Copyright & vbNewLine & _
            My.Application.Info.CompanyName
        TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    ''' <summary>
    ''' Closing here ends the dialog with the button's Cancel result.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
