''' <summary>
''' The date filter: the client documents are shown from the picked date on. OK keeps the date in
''' sSelectedDateFilter (dd/MM/yyyy, the format the document query reads) and stores it as the
''' user's date filter option.
''' </summary>
Public Class FilterForm
    Inherits System.Windows.Forms.Form

    Private LabelFrom As New Label With {.Text = "Show client document(s) from:", .AutoSize = True, .Location = New Point(12, 15)}
    ''' <summary>
    ''' This custom format matches the dd/MM/yyyy text that Load parses and OK stores, so the same
    ''' date goes in and comes out.
    ''' </summary>
    Private DateTimePickerFrom As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy", .Location = New Point(12, 35), .Size = New Size(200, 20)}
    ''' <summary>
    ''' No DialogResult is set on OK, so the click handler can save the filter before it sets the
    ''' result and closes.
    ''' </summary>
    Private WithEvents OK_Button As New Button With {.Text = "OK", .Location = New Point(56, 70)}
    Private WithEvents Cancel_Button As New Button With {.Text = "Cancel", .DialogResult = Windows.Forms.DialogResult.Cancel, .Location = New Point(137, 70)}

    Public Sub New()
        Me.Text = "Date Filter"
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(224, 105)
        Me.Controls.AddRange(New Control() {LabelFrom, DateTimePickerFrom, OK_Button, Cancel_Button})
        Me.AcceptButton = OK_Button
        Me.CancelButton = Cancel_Button
    End Sub

    Private Sub FilterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dFrom As Date
        ' The date picked earlier in this session wins over the stored sDateFilter. Parsing is
        ' exact and culture-invariant, day before month. If the text is empty or does not parse,
        ' the picker keeps its initial value.
        If Date.TryParseExact(If(sSelectedDateFilter = "", sDateFilter, sSelectedDateFilter), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dFrom) Then
            DateTimePickerFrom.Value = dFrom
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With InvariantCulture the "/" stays a slash. Under another culture the custom format
        ' would insert that culture's date separator, and the dd/MM/yyyy parse elsewhere would
        ' then fail.
        sSelectedDateFilter = DateTimePickerFrom.Value.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        SaveDateFilterUserOptions(sSelectedDateFilter)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel leaves both sSelectedDateFilter and the saved option as they were.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
