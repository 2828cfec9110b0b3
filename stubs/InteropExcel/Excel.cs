// Stand-in for Microsoft.Office.Interop.Excel (the Excel host program), which can't be had here:
// Workbooks.Open reads an .xlsx with DocumentFormat.OpenXml, and Range.Copy puts the range's cells on the
// clipboard as RTF and as text, cells separated by tabs and rows by paragraphs, as Excel's copy does.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DocumentFormat.OpenXml.Packaging;
using S = DocumentFormat.OpenXml.Spreadsheet;

namespace Microsoft.Office.Interop.Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(this); }
        public bool Visible { get; set; }
        // 0: not in copy mode; Range.Copy sets 1 (copy).
        public int CutCopyMode { get; set; }
        public Workbooks Workbooks { get; }
        // No host process runs, so there is nothing to end.
        public void Quit() { }
    }

    public class Workbooks
    {
        internal Workbooks(Application app) { Application = app; }
        public Application Application { get; }

        /// <summary>
        /// ReadOnly, IgnoreReadOnlyRecommended and Notify are ignored, and the file is read once
        /// and closed, so nothing is held open or locked, unlike Excel, which keeps an opened
        /// workbook's file in use.
        /// </summary>
        public Workbook Open(string Filename, object ReadOnly = null, object IgnoreReadOnlyRecommended = null, object Notify = null)
        {
            var sheets = new List<Worksheet>();
            using (var doc = SpreadsheetDocument.Open(Filename, false))
            {
                var wb = doc.WorkbookPart;
                var shared = wb.SharedStringTablePart?.SharedStringTable.Elements<S.SharedStringItem>().Select(i => i.InnerText).ToList() ?? new List<string>();
                foreach (var sheet in wb.Workbook.Sheets.Elements<S.Sheet>())
                {
                    var cells = new Dictionary<(int, int), string>();
                    foreach (var c in ((WorksheetPart)wb.GetPartById(sheet.Id)).Worksheet.Descendants<S.Cell>())
                    {
                        var m = Regex.Match(c.CellReference?.Value ?? "", @"^([A-Z]+)(\d+)$");
                        // Cells give their stored value, not their displayed text, so a date comes
                        // out as its serial number, where Excel's copy puts the formatted text on
                        // the clipboard.
                        var v = c.DataType?.Value == S.CellValues.SharedString ? shared[int.Parse(c.CellValue.Text)]
                              : c.DataType?.Value == S.CellValues.InlineString ? c.InlineString?.InnerText
                              : c.DataType?.Value == S.CellValues.Boolean ? (c.CellValue?.Text == "1" ? "TRUE" : "FALSE")
                              : c.CellValue?.Text;
                        if (m.Success && !string.IsNullOrEmpty(v))
                            cells[(int.Parse(m.Groups[2].Value), m.Groups[1].Value.Aggregate(0, (n, ch) => n * 26 + ch - 'A' + 1))] = v;
                    }
                    sheets.Add(new Worksheet(Application, cells));
                }
            }
            return new Workbook(Application, sheets);
        }
    }

    public class Workbook
    {
        internal Workbook(Application app, List<Worksheet> sheets) { Application = app; Worksheets = new Sheets(sheets); }
        public Application Application { get; }
        public Sheets Worksheets { get; }
        /// <summary>
        /// SaveChanges is ignored and nothing is written back, unlike Excel, which saves the
        /// workbook when it is true.
        /// </summary>
        public void Close(object SaveChanges = null) { }
    }

    public class Sheets
    {
        readonly List<Worksheet> sheets;
        internal Sheets(List<Worksheet> sheets) { this.sheets = sheets; }
        // Numbered from 1, as Excel's collections are.
        public object this[object Index] => sheets[Convert.ToInt32(Index) - 1];
    }

    public class Worksheet
    {
        readonly Application app;
        readonly Dictionary<(int row, int col), string> cells;
        internal Worksheet(Application app, Dictionary<(int, int), string> cells) { this.app = app; this.cells = cells; }

        // The rectangle from the first to the last row and column that hold a value.
        public Range UsedRange => cells.Count == 0 ? new Range(app, cells, 1, 1, 1, 1)
            : new Range(app, cells, cells.Keys.Min(k => k.row), cells.Keys.Min(k => k.col), cells.Keys.Max(k => k.row), cells.Keys.Max(k => k.col));
    }

    public class Range
    {
        readonly Application app;
        readonly Dictionary<(int row, int col), string> cells;
        readonly int top, left, bottom, right;
        internal Range(Application app, Dictionary<(int, int), string> cells, int top, int left, int bottom, int right)
        { this.app = app; this.cells = cells; this.top = top; this.left = left; this.bottom = bottom; this.right = right; }

        public void Copy()
        {
            var rtf = new StringBuilder(@"{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\fs22 ");
            var text = new StringBuilder();
            for (int r = top; r <= bottom; r++)
                for (int c = left; c <= right; c++)
                {
                    cells.TryGetValue((r, c), out var v);
                    rtf.Append(Escape(v ?? "")).Append(c < right ? "\\tab " : "\\par\n");
                    text.Append(v).Append(c < right ? "\t" : "\r\n");
                }
            var data = new DataObject();
            data.SetData(DataFormats.Rtf, rtf.Append('}').ToString());
            data.SetData(DataFormats.UnicodeText, text.ToString());
            Clipboard.SetDataObject(data, true);
            app.CutCopyMode = 1;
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
