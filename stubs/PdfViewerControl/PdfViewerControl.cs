// Stand-in for the pdfviewercontrol PDF viewer control, which can't be had here: a UserControl that shows
// the pages of the file set in FILETOLOAD, rendered by poppler's pdftoppm (Debian's poppler-utils).
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace pdfviewercontrol
{
    public class pdfViewerControl : UserControl
    {
        string file;

        public pdfViewerControl() { AutoScroll = true; BackColor = Color.Gray; }

        public string FILETOLOAD
        {
            get => file;
            set { file = value; ShowPages(); }
        }

        void ShowPages()
        {
            Controls.Clear();
            var dir = Path.Combine(Path.GetTempPath(), "pdfviewer-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            try
            {
                var psi = new ProcessStartInfo("pdftoppm", $"-png -r 72 \"{file}\" \"{Path.Combine(dir, "p")}\"") { UseShellExecute = false, RedirectStandardError = true };
                using (var p = Process.Start(psi)) { p.StandardError.ReadToEnd(); p.WaitForExit(); }
                int top = 0;
                foreach (var png in Directory.GetFiles(dir, "*.png").OrderBy(f => f, StringComparer.Ordinal))
                {
                    Image page;
                    using (var img = Image.FromFile(png)) page = new Bitmap(img);
                    Controls.Add(new PictureBox { Image = page, SizeMode = PictureBoxSizeMode.AutoSize, Location = new Point(4, top + 4) });
                    top += page.Height + 8;
                }
            }
            finally { Directory.Delete(dir, true); }
        }
    }
}
