''' <summary>
''' Collects a description and a start and end date for a file profile. The caller sets the
''' filename, webspace and subfolder properties before showing the dialog, and the load handler
''' copies them into their text boxes and defaults the end date. OK copies the entered values into
''' sSCMFileDescr, sSCMStartDate and sSCMEndDate, while Cancel closes without touching them.
''' </summary>
Public Class FileProfileDialog


    Private _profilefilename As String = ""
    Private _profilewebspace As String = ""
    Private _profilesubfolder As String = ""
    Private _profilefiledescriptions As String = ""
    Private _profilestartdate As Date
    Private _profileenddate As Date

    ''' <summary>
    ''' Set this before showing the dialog, since the load handler reads the backing field only
    ''' once.
    ''' </summary>
    Friend Property PROFILEFILENAME As String
        Get
            Return _profilefilename
        End Get
        Set(value As String)
            _profilefilename = value
        End Set
    End Property

    Friend Property PROFILEWEBSPACE As String
        Get
            Return _profilewebspace
        End Get
        Set(value As String)
            _profilewebspace = value
        End Set
    End Property

    Friend Property PROFILESUBFOLDER As String
        Get
            Return _profilesubfolder
        End Get
        Set(value As String)
            _profilesubfolder = value
        End Set
    End Property

    Friend ReadOnly Property PROFILEFILEDESCRIPTIONS As String
        Get
            Return _profilefiledescriptions
        End Get
    End Property

    Friend ReadOnly Property PROFILESTARTDATE As Date
        Get
            Return _profilestartdate
        End Get
    End Property

    Friend ReadOnly Property PROFILEENDDATE As Date
        Get
            Return _profileenddate
        End Get
    End Property


    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        sSCMFileDescr = TextBoxFileDescr.Text
        sSCMStartDate = DateTimePickerStartDate.Value
        sSCMEndDate = DateTimePickerEnddate.Value
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub FileProfileDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim d As String = DatePart(DateInterval.Year, Now()).ToString
        Dim dd As Date
        ' Counts the years left until year 99 of the current century from the last two digits of
        ' the year, e.g. 2024 gives 99 - 24 = 75.
        Dim ycnt As Integer = CInt(99 - CDbl(d.Substring(2, 2)))
        ' Adding the count keeps the current month, day and time, so a date in 2024 becomes the
        ' same date in 2099.
        dd = DateAdd(DateInterval.Year, ycnt, Now())

        TextBoxFilename.Text = _profilefilename
        TextBoxWebspace.Text = _profilewebspace
        TextBoxSubFolder.Text = _profilesubfolder
        DateTimePickerEnddate.Value = dd
    End Sub
End Class
