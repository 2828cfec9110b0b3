// Stand-in for Microsoft.Office.Interop.Word (the Word host program), which can't be had here: Documents.Open
// reads a .docx with DocumentFormat.OpenXml, and Range.Copy puts the range's text and formatting on the
// clipboard as RTF and plain text, as Word's copy does.
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace Microsoft.Office.Interop.Word
{
    public enum WdGoToItem { wdGoToPage = 1 }
    public enum WdGoToDirection { wdGoToFirst = 1 }

    [ProgId("Word.Application")]
    public class Application
    {
        public Application() { Documents = new Documents(); }
        public bool Visible { get; set; }
        public Documents Documents { get; }
        // No host process runs, so there is nothing to end.
        public void Quit(object SaveChanges = null) { }
    }

    public class Documents
    {
        internal Documents() { }
        public Document Open(object FileName, object ReadOnly = null, object Visible = null)
        {
            using (var doc = WordprocessingDocument.Open((string)FileName, false))
                return new Document(doc.MainDocumentPart?.Document?.Body);
        }
    }

    public class Document
    {
        readonly OpenXmlElement body;
        public Document() : this(new W.Body()) { }
        internal Document(OpenXmlElement body) { this.body = body; }

        public Range Content => new Range(body);
        // A page goes to a collapsed range at its start; the first page starts the document.
        public Range GoTo(object What = null, object Which = null, object Count = null, object Name = null) => new Range(new W.Body());
        public void Close() { }
    }

    public class Range
    {
        readonly OpenXmlElement content;
        internal Range(OpenXmlElement content) { this.content = content; }

        public void Copy()
        {
            var rtf = new StringBuilder(@"{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\fs22 ");
            var text = new StringBuilder();
            Blocks(content, rtf, text);
            var data = new DataObject();
            data.SetData(DataFormats.Rtf, rtf.Append('}').ToString());
            data.SetData(DataFormats.UnicodeText, text.ToString());
            Clipboard.SetDataObject(data, true);
        }

        static void Blocks(OpenXmlElement e, StringBuilder rtf, StringBuilder text)
        {
            foreach (var child in e.ChildElements)
            {
                // Only paragraphs, tables and block content controls are copied, and a nested
                // table's rows run together in its cell's text, where Word's copy keeps every body
                // element and table layout.
                if (child is W.Paragraph p) { Runs(p, rtf, text); rtf.Append("\\par\n"); text.Append("\r\n"); }
                else if (child is W.Table t)
                    foreach (var row in t.Elements<W.TableRow>())
                    {
                        var cells = row.Elements<W.TableCell>().ToList();
                        for (int i = 0; i < cells.Count; i++)
                        {
                            if (i > 0) { rtf.Append("\\tab "); text.Append('\t'); }
                            foreach (var cp in cells[i].Descendants<W.Paragraph>()) Runs(cp, rtf, text);
                        }
                        rtf.Append("\\par\n"); text.Append("\r\n");
                    }
                else if (child is W.SdtBlock sdt && sdt.SdtContentBlock != null) Blocks(sdt.SdtContentBlock, rtf, text);
            }
        }

        static bool On(W.OnOffType v) => v != null && (v.Val == null || v.Val.Value);

        static void Runs(W.Paragraph p, StringBuilder rtf, StringBuilder text)
        {
            foreach (var run in p.Descendants<W.Run>())
            {
                // Only bold, italic, underline and size are carried over; font, colour and
                // paragraph formatting, which Word's copy keeps, are lost.
                var rp = run.RunProperties;
                rtf.Append('{');
                if (On(rp?.Bold)) rtf.Append("\\b ");
                if (On(rp?.Italic)) rtf.Append("\\i ");
                if (rp?.Underline != null && rp.Underline.Val?.Value != W.UnderlineValues.None) rtf.Append("\\ul ");
                if (int.TryParse(rp?.FontSize?.Val?.Value, out var halfPoints)) rtf.Append("\\fs").Append(halfPoints).Append(' ');
                // Only text, tabs and breaks are taken from a run, so drawings and other run
                // content that Word copies are dropped.
                foreach (var c in run.ChildElements)
                {
                    if (c is W.Text t) { rtf.Append(Escape(t.Text)); text.Append(t.Text); }
                    else if (c is W.TabChar) { rtf.Append("\\tab "); text.Append('\t'); }
                    else if (c is W.Break || c is W.CarriageReturn) { rtf.Append("\\line "); text.Append("\r\n"); }
                }
                rtf.Append('}');
            }
        }

        static string Escape(string s)
        {
            var b = new StringBuilder();
            foreach (var ch in s)
                if (ch == '\\' || ch == '{' || ch == '}') b.Append('\\').Append(ch);
                else if (ch > 127) b.Append("\\u").Append((short)ch).Append('?');
                else b.Append(ch);
            return b.ToString();
        }
    }
}
