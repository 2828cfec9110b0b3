Imports System.IO
Imports System.Windows.Forms
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports Xunit
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports X = DocumentFormat.OpenXml.Spreadsheet

Namespace CloudFilerApp
    ''' <summary>Previews of the document clicked in the client's tree.</summary>
    <Collection("CloudFiler jobs")>
    Public Class PreviewJobs
        ''' <summary>Clicks the client's document sName (written by oWrite) and checks what the preview panel holds.</summary>
        Private Shared Sub Preview(sName As String, oWrite As Action(Of String), oCheck As Action(Of Control))
            ' The client folder A001 and the document are written before the seat is shown and the
            ' client is browsed, so the file is already on disk when the document tree is filled.
            Using s As New Seat(bShow:=False)
                s.Dir("clients", "A001")
                oWrite(Path.Combine(s.Clients, "A001", sName))
                s.Show()
                s.Go("A001")
                Dim oDocs As TreeView = s.Tree("DocumentDataTreeView")
                ' Only the direct children of the tree's first root node are searched, so the
                ' document must be listed there; First throws when no node's text equals sName,
                ' which fails the test before oCheck runs.
                s.Click(oDocs, oDocs.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = sName))
                ' The last control in the split container's second panel is treated as the
                ' preview, so the check sees whatever viewer was added there most recently.
                oCheck(Ctl(Of SplitContainer)(s.Form, "SplitContainer1").Panel2.Controls.Cast(Of Control).Last())
            End Using
        End Sub

        <Fact>
        Public Sub Text_Rtf_AndImages()
            Preview("letter.txt", Sub(f) File.WriteAllText(f, "Dear client"), Sub(c) Assert.Equal("Dear client", c.Text))
            ' The preview strips RTF control words and groups: "{\b Bold} words" reads "Bold
            ' words", and Trim drops any trailing line break.
            Preview("memo.rtf", Sub(f) File.WriteAllText(f, "{\rtf1\ansi {\b Bold} words}"), Sub(c) Assert.Equal("Bold words", c.Text.Trim()))
            ' A blank 3 by 2 bitmap saved as PNG; checking the PictureBox image's size shows the
            ' file was decoded.
            Preview("scan.png", Sub(f) Call New System.Drawing.Bitmap(3, 2).Save(f, System.Drawing.Imaging.ImageFormat.Png), Sub(c) Assert.Equal(New System.Drawing.Size(3, 2), CType(c, PictureBox).Image.Size))
        End Sub

        <Fact>
        Public Sub Pdf_ThroughTheViewer()
            ' A minimal one-page PDF: object 1 is the catalog pointing at page tree 2, whose only
            ' kid is page 3 with a 100 by 50 media box.
            Dim sObjs() As String = {"<</Type/Catalog/Pages 2 0 R>>", "<</Type/Pages/Kids[3 0 R]/Count 1>>", "<</Type/Page/Parent 2 0 R/MediaBox[0 0 100 50]>>"}
            Dim sPdf As String = "%PDF-1.1" & vbLf, sXref As String = ""
            For i As Integer = 0 To 2
                ' Each xref entry holds the byte offset where its object starts, so the length is
                ' read before the object is appended; the first object follows the 9-byte header
                ' "%PDF-1.1" plus LF, giving "0000000009 00000 n " and LF, 20 bytes as the format
                ' needs. The offsets hold because every character is ASCII and WriteAllText writes
                ' UTF-8 with no BOM.
                sXref &= sPdf.Length.ToString("D10") & " 00000 n " & vbLf
                sPdf &= (i + 1) & " 0 obj" & sObjs(i) & "endobj" & vbLf
            Next
            ' Size 4 counts free object 0 plus the three objects, and startxref takes the length
            ' before "xref" is appended, which is the keyword's offset.
            sPdf &= "xref" & vbLf & "0 4" & vbLf & "0000000000 65535 f " & vbLf & sXref & "trailer<</Size 4/Root 1 0 R>>" & vbLf & "startxref" & vbLf & sPdf.Length & vbLf & "%%EOF" & vbLf
            Preview("deed.pdf", Sub(f) File.WriteAllText(f, sPdf), Sub(c)
                                                                     ' The check requires the viewer control type and
                                                                     ' exactly one child control inside it.
                                                                     Assert.IsType(Of pdfviewercontrol.pdfViewerControl)(c)
                                                                     Assert.Equal(1, c.Controls.Count)
                                                                 End Sub)
        End Sub

        <Fact>
        Public Sub WordAndExcel_ThroughTheirStandIns()
            Preview("advice.docx", Sub(f)
                                                               Using d = WordprocessingDocument.Create(f, WordprocessingDocumentType.Document)
                                                                   ' One paragraph with one run; Contains allows other
                                                                   ' text around it in the preview.
                                                                   d.AddMainDocumentPart().Document = New W.Document(New W.Body(New W.Paragraph(New W.Run(New W.Text("Tax advice")))))
                                                               End Using
                                                           End Sub, Sub(c) Assert.Contains("Tax advice", c.Text))
            Preview("ledger.xlsx", Sub(f)
                                                                Using d = SpreadsheetDocument.Create(f, SpreadsheetDocumentType.Workbook)
                                                                    Dim w = d.AddWorkbookPart()
                                                                    w.Workbook = New X.Workbook()
                                                                    Dim p = w.AddNewPart(Of WorksheetPart)()
                                                                    ' A1 holds an inline string, so the workbook needs
                                                                    ' no shared-string part.
                                                                    p.Worksheet = New X.Worksheet(New X.SheetData(New X.Row(New X.Cell() With {.CellReference = "A1", .DataType = X.CellValues.InlineString, .InlineString = New X.InlineString(New X.Text("Rent"))})))
                                                                    ' The sheet's Id must be the relationship id of the
                                                                    ' worksheet part, taken from GetIdOfPart, or the
                                                                    ' workbook would not link to the sheet data.
                                                                    w.Workbook.AppendChild(New X.Sheets(New X.Sheet() With {.Id = w.GetIdOfPart(p), .SheetId = 1, .Name = "S"}))
                                                                End Using
                                                            End Sub, Sub(c) Assert.Contains("Rent", c.Text))
        End Sub

        <Fact>
        Public Sub OutlookMessage_ThroughTheRedemptionStandIn()
            Preview("mail.msg", Sub(f)
                                    Using m As New MsgKit.Email(New MsgKit.Sender("anna@127.0.0.1", "Anna"), "Your return")
                                        m.Recipients.AddTo("ben@127.0.0.1", "Ben")
                                        m.BodyText = "Please sign."
                                        m.SentOn = New Date(2026, 3, 4)
                                        m.Save(f)
                                    End Using
                                End Sub, Sub(c)
                                             ' The preview text is expected to start with the
                                             ' subject, then the sender's name with the address in
                                             ' parentheses, then "To:", a tab and the recipient's
                                             ' name, separated by CRLF; the body comes last.
                                             Assert.StartsWith("Your return" & vbCrLf & "Anna (anna@127.0.0.1)" & vbCrLf & "To: " & vbTab & "Ben", c.Text)
                                             Assert.EndsWith("Please sign.", c.Text.TrimEnd())
                                         End Sub)
        End Sub
    End Class
End Namespace
