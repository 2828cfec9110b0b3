/*
 * Exercises the SCM client's transfer code against the service reached through ScmFixture: the
 * chunked upload and download worker, queue entry parsing, and the main form, options, queues and
 * CodeIT presenters driven through test views, plus the shared utilities. Transfer tests build a
 * SyncObject, hand it to Run, which drives the worker to completion while recording its progress,
 * and then compare local bytes with what ServerFile and ServerBytes fetch back. Presenter tests
 * act on MainView and Loader and wait on their reload and balloon signals. The class shares one
 * fixture with the rest of the "SCM" collection, so files, queue entries and folders it creates
 * stay visible to later tests.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;
using Mueller.Wddx;
using Obdeno.SCMClient.Data;
using Obdeno.SCMClient.Data.presenters;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;
using Xunit;

namespace CSharpTests.SCM
{
    /// <summary>
    /// xUnit builds a new instance of this class for each test but passes every one the same
    /// ScmFixture, so the view, loader and reports below start empty each time while server state
    /// carries over.
    /// </summary>
    [Collection("SCM")]
    public class ScmTransferTests
    {
        readonly ScmFixture fx;
        readonly MainView view = new MainView();
        readonly Loader loader = new Loader();
        /// <summary>
        /// Progress snapshots from the last Run, read by assertions after it returns.
        /// </summary>
        readonly List<SyncTransferProgress> reports = new List<SyncTransferProgress>();
        public ScmTransferTests(ScmFixture fx) { this.fx = fx; }

        /// <summary>
        /// Fixed-seed pseudo-random content: the same size and seed give the same bytes, so a test
        /// can rebuild the expected file later, as Bytes(8000, 3) does after a download.
        /// </summary>
        static byte[] Bytes(int size, int seed) { var b = new byte[size]; new Random(seed).NextBytes(b); return b; }

        /// <summary>Writes a queue entry; the code lists the queue folder it names with a backslash, so
        /// entries go inside that folder unless a path is given.</summary>
        string Entry(string name, string master, string title, string path = null)
        {
            path = path ?? Path.Combine(fx.Data + "\\queue", name);
            // The entry carries the fixture's area and folder IDs, so uploaded files land where
            // ServerFile looks for them.
            File.WriteAllText(path, string.Format("<xml><masterfilename>{0}</masterfilename><title>{1}</title><webspaceid>{2}</webspaceid><categoryid>{3}</categoryid></xml>", master, title, fx.Area, fx.Folder));
            return path;
        }

        /// <summary>Runs the chunked worker over one item; cancel says when to interrupt it.</summary>
        SyncWorkerUpload Run(SyncObject item, Func<SyncTransferProgress, bool> cancel = null)
        {
            // A small chunk size makes files of a few thousand bytes span several chunks, so
            // chunking and resuming are exercised.
            var worker = new SyncWorkerUpload { ChunkSize = 1000 };
            var done = new ManualResetEvent(false);
            worker.ProgressChanged += (s, e) =>
            {
                var r = (SyncTransferProgress)e.UserState;
                // Takes a snapshot of State, SentBytes and FileTitle as they stood at report time;
                // the lock is needed because reports come from pool threads.
                lock (reports) reports.Add(new SyncTransferProgress { State = r.State, SentBytes = r.SentBytes, FileTitle = r.FileTitle });
                // The cancel predicate sees each report, and the first one for which it returns
                // true requests cancellation.
                if (cancel != null && cancel(r)) worker.CancelAsync();
            };
            worker.RunWorkerCompleted += (s, e) => done.Set();
            var queue = new Queue<SyncObject>();
            queue.Enqueue(item);
            worker.RunWorkerAsync(new SyncUploadProperties(queue, 0));
            // Fails the test if the worker has not completed within 60 seconds.
            Assert.True(done.WaitOne(60000));
            // Progress reports arrive on pool threads and may come after completion.
            Thread.Sleep(500);
            return worker;
        }

        SyncObject Upload(string path, string title)
        {
            // The item stays valid from today for 30 days.
            return new SyncObject(SyncObject.SyncObjectType.Upload) { FilePath = path, Title = title, WebSpaceID = fx.Area, CategoryID = fx.Folder, ValidStartDate = DateTime.Today, ValidEndDate = DateTime.Today.AddDays(30) };
        }

        DataRow ServerFile(string title)
        {
            // Takes the last row whose obName equals the title; Last throws if no row matches.
            return fx.Service.GetWebSpaceFiles(fx.Wss(), fx.Area, fx.Folder).Tables["file"].Select().Last(r => (string)r["obName"] == title);
        }

        byte[] ServerBytes(DataRow file)
        {
            WebServiceSettings wss = fx.Wss();
            // InitDownload returns an XML node whose Path element names the server-side copy that
            // DownloadChunk reads.
            string path = fx.Service.InitDownload(wss, (int)file["ID"], fx.Area, 0, "", "").SelectSingleNode("Path").InnerText;
            // One request from offset 0 for up to 1 << 20 = 1,048,576 bytes covers the whole of
            // every file these tests upload, the largest being 40000 bytes.
            return fx.Service.DownloadChunk(new DownloadChunkRequest(wss, path, 0, 1 << 20)).DownloadChunkResult;
        }

        SyncObject Download(DataRow file, string path)
        {
            // The expected byte count comes from the server's FileSize column.
            return new SyncObject(SyncObject.SyncObjectType.Download) { FileID = (int)file["ID"], WebSpaceID = fx.Area, Bytes = (int)file["FileSize"], FilePath = path, Title = (string)file["obName"] };
        }

        [Fact]
        public void ChunkedWorkers_UploadAndDownloadAFileInChunks()
        {
            string local = Path.Combine(fx.Dir, "chunks.bin");
            // 5500 bytes with ChunkSize 1000 means five full chunks and one of 500.
            File.WriteAllBytes(local, Bytes(5500, 1));
            Run(Upload(local, "Chunks"));
            // Joining the titles of any Error reports and comparing with "" makes a failure show
            // which files failed.
            Assert.Equal("", string.Join(",", reports.Where(r => r.State == SyncTransferProgressState.Error).Select(r => r.FileTitle)));
            // The notification names the area, folder and title in that order, separated by
            // slashes.
            Assert.Contains("Acme Ltd/Accounts/Chunks", fx.Service.Notifications);
            DataRow file = ServerFile("Chunks");
            Assert.Equal(File.ReadAllBytes(local), ServerBytes(file));

            string back = Path.Combine(fx.Dir, "chunks.out");
            // Downloads into a separate file so the round trip can be compared with the source.
            Run(Download(file, back));
            Assert.Equal(File.ReadAllBytes(local), File.ReadAllBytes(back));
        }

        [Fact]
        public void Upload_InterruptedMidwayResumesFromTheServersPartialCopy()
        {
            string local = Path.Combine(fx.Dir, "resume.bin");
            File.WriteAllBytes(local, Bytes(40000, 2));
            // Interrupts the first run at the first Uploading report showing at least 5000 bytes
            // sent.
            Run(Upload(local, "Resume"), r => r.State == SyncTransferProgressState.Uploading && r.SentBytes >= 5000);
            // An interrupted upload must leave no finished file in the folder listing.
            Assert.Empty(fx.Service.GetWebSpaceFiles(fx.Wss(), fx.Area, fx.Folder).Tables["file"].Select("obName = 'Resume'"));
            long before = fx.Service.AppendedBytes;
            Run(Upload(local, "Resume"));
            // Of the 40000 bytes, the second run may append at most 37000, so at least 3000 bytes
            // of the partial server copy must have been kept rather than sent again.
            Assert.True(fx.Service.AppendedBytes - before <= 40000 - 3000);
            Assert.Equal(File.ReadAllBytes(local), ServerBytes(ServerFile("Resume")));
        }

        [Fact]
        public void Download_WhoseLocalPartHashDiffersStartsAgain()
        {
            // The server copy is 8000 bytes from seed 3, while the local file is 4000 different
            // bytes from seed 4.
            fx.Service.AddUserFile(fx.Area, fx.Folder, "Changed", "bin", Bytes(8000, 3));
            string local = Path.Combine(fx.Dir, "changed.bin");
            File.WriteAllBytes(local, Bytes(4000, 4));
            Run(Download(ServerFile("Changed"), local));
            // The result equals the whole server file, not the local 4000 bytes followed by the
            // rest, so the download restarted from zero.
            Assert.Equal(Bytes(8000, 3), File.ReadAllBytes(local));
        }

        [Fact]
        public void QueueEntry_IsReadWhateverTheCaseOfItsNames()
        {
            string path = Path.Combine(fx.Dir, "entry.xml");
            // Element names use mixed case, the title element is absent, the start date cannot be
            // parsed and there is one unknown element.
            File.WriteAllText(path, "<XML><MasterFileName>a.pdf</MasterFileName><WebSpaceId>5</WebSpaceId><CATEGORYID>7</CATEGORYID>" +
                "<ValidEndDate>2027-03-01T00:00:00</ValidEndDate><ValidStartDate>not a date</ValidStartDate><Other>x</Other></XML>");
            var entry = new SyncObject(path, "files", SyncObject.SyncObjectType.Upload);
            // With no title element, Title falls back to the master file name.
            Assert.Equal("a.pdf", entry.Title);
            Assert.Equal(5, entry.WebSpaceID);
            Assert.Equal(7, entry.CategoryID);
            Assert.Equal(new DateTime(2027, 3, 1), entry.ValidEndDate);
            // An unreadable start date becomes yesterday's date.
            Assert.Equal(DateTime.Now.AddDays(-1).Date, entry.ValidStartDate.Date);
            // The file path is the folder passed in, a backslash and the master file name.
            Assert.Equal("files\\a.pdf", entry.FilePath);
            // XPath is case-sensitive, so this checks the stored document for an element reachable
            // exactly as /xml/other.
            Assert.Null(entry.QueueFile.SelectSingleNode("/xml/other"));
        }

        [Fact]
        public void MainForm_TabsAndTheQueueWatcher()
        {
            var p = new MainFormPresenter(view, loader);
            Assert.True(view.AreasTabActive);
            p.SetMainTab("Queues");
            Assert.True(view.QueuesTabActive && !view.AreasTabActive);
            // An unknown tab name falls back to the Areas tab.
            p.SetMainTab("no such tab");
            Assert.True(view.AreasTabActive);
            // Writes the entry straight into the queue folder that the form watches.
            string entry = Entry(null, "watch.txt", "Letter", Path.Combine(fx.Data, "queue", "wxwatch.xml"));
            try
            {
                ScmFixture.WaitFor(() => view.Balloons.Count > 0);
                // The balloon text takes its area, folder and title from the entry.
                Assert.Equal("Secure Area Document Uploaded: A file has been sent to the Upload Queue.\n\nSecureArea: Acme Ltd\nFolder: Accounts\nTitle: Letter", view.Balloons[0]);
            }
            finally
            {
                // Deleting in finally keeps the entry out of the queue seen by later tests.
                File.Delete(entry);
            }
        }

        class EmailView : IEmailNotificationView
        {
            EventHandler edited;
            public event EventHandler EmailEdited { add { edited += value; } remove { edited -= value; } }
            /// <summary>
            /// True once a presenter has subscribed to EmailEdited.
            /// </summary>
            public bool Listening { get { return edited != null; } }
            /// <summary>
            /// Sets the subject and raises EmailEdited as a user edit would; invoking a null
            /// delegate throws, so call this only once Listening is true.
            /// </summary>
            public void Edit(string subject) { EmailSubject = subject; edited(this, EventArgs.Empty); }
            public string EmailFromAddress { get; set; }
            public string EmailSubject { get; set; }
            public string EmailTemplate { get; set; }
            public bool DisableSend { get; set; }
        }

        class OptionsView : Dialog, IOptionsView
        {
            public Tree Tree = new Tree();
            public EmailView NewUser = new EmailView(), LinkUser = new EmailView(), FileMail = new EmailView(), BankLink = new EmailView(), Password = new EmailView();
            public event EventHandler SaveClicked;
            /// <summary>
            /// Raises SaveClicked as a click would; it throws if no presenter has subscribed.
            /// </summary>
            public void Save() { SaveClicked(this, EventArgs.Empty); }
            public ITreeView DefaultFoldersTree { get { return Tree; } }
            public IEmailNotificationView NewUserEmailView { get { return NewUser; } }
            public IEmailNotificationView LinkUserEmailView { get { return LinkUser; } }
            public IEmailNotificationView FileEmailView { get { return FileMail; } }
            public IEmailNotificationView BankLinkEmailView { get { return BankLink; } }
            public IEmailNotificationView PasswordEmailView { get { return Password; } }
            public bool SaveButtonEnabled { get; set; }
            public OptionGroups ActiveGroup { get; set; }
        }

        OptionsView Options(out OptionsPresenter p)
        {
            var v = new OptionsView();
            p = new OptionsPresenter(v, OptionGroups.DefaultFolders);
            // The presenter loads asynchronously, so this waits until the tree holds a Root node
            // and the password view has a subscriber.
            ScmFixture.WaitFor(() => v.Tree["Root"] != null && v.Password.Listening);
            return v;
        }

        [Fact]
        public void AdminOptions_DefaultFoldersAndEmailTemplatesAreSaved()
        {
            OptionsPresenter p;
            OptionsView v = Options(out p);
            v.Tree.SelectNode("Root");
            p.AddFolder();
            // The new folder is the last node, and renaming it sets the saved name.
            v.Tree.Nodes.Last().Text = "Letters";
            v.FileMail.Edit("A new document for you");
            // The subject edit alone must enable Save.
            Assert.True(v.SaveButtonEnabled);
            v.Save();

            // A new presenter reads the options back from the server, proving the save reached it.
            v = Options(out p);
            Assert.NotNull(v.Tree["Root:Letters"]);
            Assert.Equal("A new document for you", v.FileMail.EmailSubject);
            int area = fx.Service.CreateWebSpace(fx.Wss(), "Gamma");
            // A secure area created after the save gets Letters as one of its categories, so
            // default folders are applied on creation.
            Assert.Contains("Letters", fx.Service.GetWebSpaces(fx.Wss()).Tables["category"].Select("SecureAreaID = " + area).Select(r => (string)r["catname"]));
            v.Tree.SelectNode("Root:Letters");
            p.DeleteFolder();
            v.Save();
            // Deleting Letters and saving must leave the server with no default folders at all.
            Assert.Empty(fx.Service.GetDefaultFolders(fx.Wss()));
        }

        [Fact]
        public void Queues_UploadDownloadDeleteAndReadUnread()
        {
            File.WriteAllBytes(fx.Data + "\\files\\queued.txt", Bytes(3000, 5));
            string entry = Entry("wxqueued.xml", "queued.txt", "Queued");
            var p = new QueuesPresenter(view, loader);
            view.Uploads.Reload(() => p.SetQueueTreeContext(QueueTreeContextTypes.uploadfiles));
            view.Uploads.Select(r => (string)r.RowData["title"] == "Queued");
            view.Uploads.Reload(() => p.UploadSelected());
            // WaitOne(0) does not block, so the transfer window must already have closed by the
            // time the upload reload returns.
            Assert.True(loader.TransferClosed.WaitOne(0));
            Assert.Equal("Please wait, Connecting to Server...", loader.Progress.Headings[0]);
            // A successful upload removes its queue entry.
            Assert.False(File.Exists(entry));
            DataRow file = ServerFile("Queued");
            Assert.Equal(Bytes(3000, 5), ServerBytes(file));

            view.QueueFiles.Reload(() => p.SetQueueTreeContext(QueueTreeContextTypes.files));
            view.QueueFiles.Select(r => ((WebSpaceFile)r.RowObject).ID == (int)file["ID"]);
            view.Destination = Path.Combine(fx.Dir, "saved.txt");
            p.DownloadSelected();
            // The download runs in the background, so this waits up to 30 seconds for the transfer
            // window to close.
            Assert.True(loader.TransferClosed.WaitOne(30000));
            Assert.Equal(Bytes(3000, 5), File.ReadAllBytes(view.Destination));

            // The selection is kept because marking as read drops the file from the list, and
            // marking as unread needs it selected again.
            var chosen = view.QueueFiles.Selection;
            view.QueueFiles.Reload(() => p.MarkFilesAsRead());
            Assert.DoesNotContain(view.QueueFiles.Rows, r => ((WebSpaceFile)r.RowObject).ID == (int)file["ID"]);
            view.QueueFiles.Selection = chosen;
            p.MarkFilesAsUnread();
            view.QueueFiles.Reload(() => p.Refresh());
            view.QueueFiles.Select(r => ((WebSpaceFile)r.RowObject).ID == (int)file["ID"]);
            // After MarkFilesAsUnread and a refresh, the file must appear in the list exactly
            // once.
            Assert.Single(view.QueueFiles.Selection.SelectedItems);
            view.QueueFiles.Reload(() => p.DeleteSelected());
            // DeleteSelected removes the file on the server, not just from the list.
            Assert.Empty(fx.Service.GetWebSpaceFiles(fx.Wss(), fx.Area, fx.Folder).Tables["file"].Select("ID = " + file["ID"]));
        }


        [Fact]
        public void CodeITBankLink_UploadFromTheQueueSetStatusAndDownload()
        {
            // Run under MONO_IOMAP=all only, the way the code is run: it loads the BankLink files and
            // checks their folder by backslashed names.
            if (Environment.GetEnvironmentVariable("MONO_IOMAP") == null) return;
            // The WDDX packet carries the BankLink header fields that are read back from the queue
            // and the downloaded file.
            var packet = new Hashtable { { "CLIENT NAME", "Acme Books" }, { "CLIENT CODE", "AC1" }, { "START DATE", "2026-01-01" }, { "END DATE", "2026-01-31" }, { "FILE SEQUENCE", "7" } };
            File.WriteAllText(fx.Data + "\\files\\AC1.bkx", new WddxSerializer().Serialize(packet));
            string entry = Entry("wx_bank.xml", "AC1.bkx", "Banklink Transactions");
            var qp = new QueuesPresenter(view, loader);
            qp.SetQueueTreeContext(QueueTreeContextTypes.uploadbanklink);
            // Waits until the BankLink grid has loaded or a message has been shown, whichever
            // comes first.
            ScmFixture.WaitFor(() => view.BankLinkUploads.Loads > 0 || view.Messages.Count > 0);
            // Joining the messages makes any error text appear in the failure output.
            Assert.Equal("", string.Join(",", view.Messages));
            view.BankLinkUploads.SelectAll();
            // The client name shown in the grid comes from the packet's CLIENT NAME field.
            Assert.Equal("Acme Books", view.BankLinkUploads.Rows.Single().RowData["banklinkclientname"]);
            view.BankLinkUploads.Reload(() => qp.UploadSelected());

            var p = new SecureAreasPresenter(view, loader);
            view.CodeIT.Reload(() => view.Open(p, "CodeIT:" + fx.Area));
            view.CodeIT.Select(r => (string)r.RowData["Filename"] == "AC1");
            // The new status must show in the grid row straight away.
            p.CodeITPresenter.SetSelectedBankLinkAreaFileStatus(BankLinkFileStatuses.Returned);
            Assert.Equal("Returned", view.CodeIT.Rows.Single(r => (string)r.RowData["Filename"] == "AC1").RowData["StatusText"]);
            p.CodeITPresenter.DownloadSelectedBankLinkAreaFiles();
            // The status is set once the file is written.
            ScmFixture.WaitFor(() => (string)fx.Service.GetWebSpaceBanklinkFiles(fx.Wss(), fx.Area).Tables[0].Select("Filename = 'AC1'")[0]["StatusText"] == "Downloaded");
            var bko = new XmlDocument();
            // Downloading writes an .bko file into the Banklink data folder, still holding the
            // packet's client name.
            bko.Load(fx.Data + "\\Banklink\\AC1.bko");
            Assert.Equal("Acme Books", SCMClientUtilities.GetWddxString(bko, "CLIENT NAME"));
        }

        [Fact]
        public void Utilities_PasswordsHashesAndWddx()
        {
            Assert.Equal("s3cret!", SCMClientUtilities.DecryptPassword(SCMClientUtilities.EncryptPassword("s3cret!")));
            // A null input decrypts to an empty string.
            Assert.Equal(string.Empty, SCMClientUtilities.DecryptPassword(null));
            string path = Path.Combine(fx.Dir, "hash.txt");
            File.WriteAllText(path, "abcdef");
            using (var sha = SHA1.Create())
            {
                // A length of 3 hashes only the first three bytes, "abc"; the result is
                // BitConverter's dash-separated upper-case hex.
                Assert.Equal(BitConverter.ToString(sha.ComputeHash(new byte[] { 97, 98, 99 })), SCMClientUtilities.GetFileHash(path, 3));
                // A length of 100 runs past the end of the 6-byte file, and the whole file is
                // hashed.
                Assert.Equal(BitConverter.ToString(sha.ComputeHash(File.ReadAllBytes(path))), SCMClientUtilities.GetFileHash(path, 100));
            }
            var rows = new DataTable("t");
            rows.Columns.Add("NAME", typeof(string));
            rows.Columns.Add("QTY", typeof(int));
            rows.Rows.Add("pens", 3);
            rows.Rows.Add("ink", 12);
            var wddx = new XmlDocument();
            wddx.LoadXml(new WddxSerializer().Serialize(new Hashtable { { "CLIENT NAME", "Acme" }, { "Items", rows } }));
            Assert.Equal("Acme", SCMClientUtilities.GetWddxString(wddx, "CLIENT NAME"));
            // Clone copies the columns but no rows, so the rows that follow come only from the
            // WDDX.
            DataTable back = rows.Clone();
            SCMClientUtilities.GetWddxTable(wddx, back, "Items");
            // Rows come back in their original order with their types: row 1 is the second row
            // added.
            Assert.Equal(new object[] { "ink", 12 }, back.Rows[1].ItemArray);
        }
    }
}
