// Test views: minimal implementations of Obdeno.SCMClient.Data's view interfaces, standing where the
// program's forms would, plus the fixture that starts the SCM service stand-in on 127.0.0.1.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using Microsoft.Win32;
using Obdeno.SCMClient.Data;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.presenters;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;
using SCMServiceStandIn;
using Xunit;

namespace CSharpTests.SCM
{
    /// <summary>
    /// Test classes marked [Collection("SCM")] share one ScmFixture: xUnit creates it once for the
    /// collection, runs those tests one at a time and disposes it after the last one.
    /// </summary>
    [CollectionDefinition("SCM")]
    public class ScmCollection : ICollectionFixture<ScmFixture> { }

    /// <summary>Sets the queue folder in the registry as the installer does, starts the stand-in and
    /// logs in through LoginPresenter.</summary>
    public sealed class ScmFixture : IDisposable
    {
        /// <summary>
        /// These credentials match every login made here and through Wss.
        /// </summary>
        public ScmService Service = new ScmService("admin", "secret");
        public ScmServer Server;
        /// <summary>
        /// A unique temporary directory per run; Dispose deletes it with everything inside.
        /// </summary>
        public string Dir = Path.Combine(Path.GetTempPath(), "scmtest-" + Guid.NewGuid().ToString("N"));
        /// <summary>The queue data path; the code joins its subfolders with backslashes.</summary>
        public string Data;
        public int Area, Folder;

        public ScmFixture()
        {
            Data = Path.Combine(Dir, "data");
            // The data subfolders exist before any presenter reads from them.
            foreach (string sub in new[] { "\\queue", "\\files", "\\Banklink", "/queue" }) Directory.CreateDirectory(Data + sub);
            // DataPath is written under the machine key before the server starts or any presenter
            // looks up the queue folder.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"Software\Obdeno\WebXOffice")) key.SetValue("DataPath", Data);
            Server = new ScmServer(Service);
            // The certificate is kept in the temp folder, and each of the two ports is chosen
            // separately as currently free.
            Server.Start(ScmServer.EnsureCertificate(Path.Combine(Path.GetTempPath(), "scmtest-cert")), ScmServer.FreePort(), ScmServer.FreePort());
            Area = Service.CreateSampleArea("Acme Ltd", "Accounts");
            // The folder id is taken as one past the area id, so an area created as 5 gives folder
            // 6.
            Folder = Area + 1;
            // A null status counts as success; any non-empty StatusText is a login error and fails
            // the fixture.
            Assert.Equal("", Login(Server.SiteUrl, "admin", "secret").StatusText ?? "");
        }

        /// <summary>A session of its own for setting up data the way the site's pages would.</summary>
        public WebServiceSettings Wss()
        {
            var wss = new WebServiceSettings { ClientVersion = 30, SiteURL = Server.SiteUrl };
            // The session id is the inner text of the "Login" element in the service's XML reply.
            wss.SessionID = Service.Login(wss, "admin", "secret").SelectSingleNode("Login").InnerText;
            return wss;
        }

        public static LoginView Login(string url, string user, string password)
        {
            var loader = new Loader();
            var view = new LoginView { Url = url, Username = user, Password = password, SavePassword = true };
            // LoginView sets Done when a non-empty status arrives, and Loader sets the same event
            // on CloseLoginView, so whichever happens first ends the wait below.
            view.Done = loader.LoginClosed;
            new LoginPresenter(view, loader).DoLogin();
            // Waits up to 60 seconds; on timeout the assertion fails rather than the test hanging.
            Assert.True(loader.LoginClosed.WaitOne(60000));
            return view;
        }

        public void Dispose()
        {
            // The server is stopped before its data directory is deleted.
            Server.Stop();
            Directory.Delete(Dir, true);
        }

        public static void WaitFor(Func<bool> condition)
        {
            // Polls up to 300 times, 100 ms apart (about 30 seconds), stopping as soon as the
            // condition holds; if it is first true on the fourth check, the wait lasts about 0.3
            // s. The final check fails the test if it never held.
            for (int i = 0; i < 300 && !condition(); i++) Thread.Sleep(100);
            Assert.True(condition());
        }
    }

    public class Loader : IViewLoader
    {
        /// <summary>
        /// TransferClosed is reset when progress is shown and set when it closes, so a waiter can
        /// tell a transfer has finished.
        /// </summary>
        public ManualResetEvent LoginClosed = new ManualResetEvent(false), TransferClosed = new ManualResetEvent(false);
        public bool MainFormLoaded;
        public TransferView Progress = new TransferView();
        /// <summary>
        /// Each dialog delegate defaults to a cancelled result, 0 or false; tests assign their own
        /// to run the dialog's presenter inline.
        /// </summary>
        public Func<int> NewArea = () => 0;
        public Func<int, bool> AddUser = a => false;
        public Func<DataRow, int, bool> EditUser = (r, a) => false;
        public Func<WebSpaceFile, bool> FileProperties = f => false;
        public Func<int, int, bool> FolderProperties = (a, f) => false;
        public void LoadLoginView() { }
        public void CloseLoginView() { LoginClosed.Set(); }
        public bool ShowLoginOptionsDialog() { return false; }
        public bool ShowOptionsDialog(OptionGroups activeGroup) { return false; }
        public void LoadMainFormView() { MainFormLoaded = true; }
        public void CloseMainFormView() { }
        public IFileTransferProgress ShowFileTransferProgress() { TransferClosed.Reset(); return Progress; }
        public void CloseFileTransferProgress() { TransferClosed.Set(); }
        public bool ShowFilePropertiesDialog(WebSpaceFile file) { return FileProperties(file); }
        public bool ShowAddUserDialog(int webSpaceId) { return AddUser(webSpaceId); }
        public bool ShowEditUserDialog(DataRow userDetails, int webSpaceId) { return EditUser(userDetails, webSpaceId); }
        public int ShowNewAreaDialog() { return NewArea(); }
        public bool ShowFolderPropertiesDialog(int secureAreaid, int folderId) { return FolderProperties(secureAreaid, folderId); }
    }

    public class LoginView : ILoginView
    {
        string status;
        public ManualResetEvent Done;
        public string Url { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public bool SavePassword { get; set; }
        public bool ButtonsVisible { get; set; }
        public bool ShowBusy { get; set; }
        public string ProgressText { get; set; }
        /// <summary>
        /// Only a non-empty status sets Done, so clearing the status to null or "" does not end the
        /// login wait.
        /// </summary>
        public string StatusText { get { return status; } set { status = value; if (!string.IsNullOrEmpty(value)) Done.Set(); } }
        public string CopyrightNotice { set { } }
        public bool FormEnabled { get; set; }
        public void ShowUserMessage(TraceLevel severity, string message) { }
    }

    /// <summary>
    /// Holds the last error shown; HideError resets it to null, so null means no error is
    /// outstanding.
    /// </summary>
    public class Dialog : ISCMDialogBase
    {
        public string Error;
        public void ShowError(string errorMessage) { Error = errorMessage; }
        public void HideError() { Error = null; }
    }

    public class Node
    {
        public string Parent, Key, Text;
        public object Context;
        /// <summary>
        /// Nodes start enabled; a root node has a null or empty Parent.
        /// </summary>
        public bool Checked, Enabled = true;
        public TreeIcons Icon;
    }

    /// <summary>
    /// Keeps all nodes in one flat list and links children to parents by key.
    /// </summary>
    public class Tree : ITreeView
    {
        public List<Node> Nodes = new List<Node>();
        public event EventHandler<TreeviewNodeData> NodeSelected;
        public event EventHandler<TreeviewNodeData> CheckChanged;
        /// <summary>
        /// Hook that MainView replaces to mirror the selection into its own properties.
        /// </summary>
        public Action<Node> Selected = n => { };
        public string SelectedNodeKey { get; set; }
        /// <summary>
        /// Returns the first node with that key or null, never throwing; tests rely on null to show
        /// a node was removed.
        /// </summary>
        public Node this[string key] { get { return Nodes.FirstOrDefault(n => n.Key == key); } }
        public TreeNodeSummary SelectedNodeSummary { get { return Summary(this[SelectedNodeKey]); } }
        /// <summary>
        /// The key is stored even when no node has it; the Selected hook runs only for an existing
        /// node, while NodeSelected is raised either way.
        /// </summary>
        public void SelectNode(string nodeKey)
        {
            SelectedNodeKey = nodeKey;
            if (this[nodeKey] != null) Selected(this[nodeKey]);
            if (NodeSelected != null) NodeSelected(this, new TreeviewNodeData(nodeKey, false));
        }
        /// <summary>
        /// Acts like a user's click: unlike SetNodeChecked, it raises CheckChanged after setting
        /// the flag.
        /// </summary>
        public void Check(string key, bool isChecked) { this[key].Checked = isChecked; CheckChanged(this, new TreeviewNodeData(key, isChecked)); }
        public void ClearNodes() { Nodes.Clear(); }
        public void AddNode(string parentKey, string key, string nodeText, object context) { AddNode(parentKey, key, nodeText, context, TreeIcons.Folder); }
        public void AddNode(string parentKey, string key, string nodeText, object context, TreeIcons iconIndex)
        {
            Nodes.Add(new Node { Parent = parentKey, Key = key, Text = nodeText, Context = context, Icon = iconIndex });
        }
        public void EditNode(string key) { }
        public void RemoveNode(string key)
        {
            // Removes descendants depth-first before the node itself; the child list is copied
            // with ToList because the recursion changes Nodes.
            foreach (Node child in Nodes.Where(n => n.Parent == key).ToList()) RemoveNode(child.Key);
            Nodes.RemoveAll(n => n.Key == key);
        }
        public void ExpandNode(string key) { }
        public void SetNodeIcon(string key, TreeIcons icon) { this[key].Icon = icon; }
        public void ShowNodeEnabled(string key, bool enabled) { this[key].Enabled = enabled; }
        TreeNodeSummary Summary(Node node)
        {
            var summary = new TreeNodeSummary { NodeKey = node.Key, NodeText = node.Text };
            // Recurses through Parent keys, so each summary holds its node's whole subtree.
            summary.ChildNodes.AddRange(Nodes.Where(n => n.Parent == node.Key).Select(Summary));
            return summary;
        }
        public IList<TreeNodeSummary> GetNodesSummary() { return Nodes.Where(n => string.IsNullOrEmpty(n.Parent)).Select(Summary).ToList(); }
        /// <summary>
        /// Returns each checked node with its subtree, so a checked child of a checked parent
        /// appears both on its own and inside its parent's summary.
        /// </summary>
        public IList<TreeNodeSummary> GetCheckedNodesSummary() { return Nodes.Where(n => n.Checked).Select(Summary).ToList(); }
        public void SetNodeChecked(string key, bool isChecked) { this[key].Checked = isChecked; }
    }

    public class Grid : IDataGrid
    {
        object source;
        /// <summary>
        /// Counts non-null data source assignments; Reload compares against it to detect a finished
        /// load.
        /// </summary>
        public int Loads;
        public GridSelectionData Selection = new GridSelectionData();
        public event EventHandler<GridSelectionData> SelectionChanged;
        public event EventHandler RowDoubleClicked { add { } remove { } }
        /// <summary>
        /// A new source clears the selection, since the old rows are gone; assigning null does not
        /// count as a load.
        /// </summary>
        public object GridDataSource { get { return source; } set { source = value; Selection = new GridSelectionData(); if (value != null) Loads++; } }
        public IEnumerable<GridRowData> Rows
        {
            get
            {
                // DataTable rows in the Deleted state are skipped, so a deleted row disappears
                // before any reload.
                if (source is DataTable) return ((DataTable)source).Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted).Select(r => new GridRowData(r, null));
                if (source is IEnumerable<WebSpaceFile>) return ((IEnumerable<WebSpaceFile>)source).Select(f => new GridRowData(null, f));
                // Any other source, including null, yields no rows.
                return new GridRowData[0];
            }
        }
        public GridSelectionData SelectedRowData { get { return Selection; } }
        public int RowCount { get { return Rows.Count(); } }
        public void Select(Func<GridRowData, bool> which)
        {
            // The selection is replaced, not extended, and SelectionChanged is raised even when
            // nothing matches, as SelectNone does.
            Selection = new GridSelectionData();
            foreach (GridRowData r in Rows.Where(which)) Selection.SelectedItems.Add(r);
            if (SelectionChanged != null) SelectionChanged(this, Selection);
        }
        public void SelectAll() { Select(r => true); }
        public void SelectNone() { Select(r => false); }
        public void InitialiseColumns(List<SCMGridColumn> columns) { }
        /// <summary>Waits for the next load after the action.</summary>
        public void Reload(Action action)
        {
            // Loads is read before the action, so a load that happens during the action also
            // counts; with Loads at 3, the wait ends once it reaches 4.
            int before = Loads;
            action();
            ScmFixture.WaitFor(() => Loads > before);
        }
    }

    public class Table : IDashboardTable
    {
        public Dictionary<string, string> Labels = new Dictionary<string, string>();
        /// <summary>
        /// Volatile because dashboard loading can toggle it off the test thread while WaitFor polls
        /// it.
        /// </summary>
        public volatile bool Busy;
        public event EventHandler<DashboardLinkData> LinkClicked { add { } remove { } }
        public event EventHandler<DashboardTableRowCountData> RowCountChanged { add { } remove { } }
        public string Heading { get; set; }
        public int RowsToDisplay { get; set; }
        public void ClearData() { Labels.Clear(); }
        /// <summary>
        /// Keys are "row,column", so writing the same cell again overwrites its text.
        /// </summary>
        public void SetLabel(int row, int column, string text) { Labels[row + "," + column] = text; }
        public void SetLabel(int row, int column, string text, bool autoSize) { SetLabel(row, column, text); }
        /// <summary>
        /// The link data is dropped; only the text is kept.
        /// </summary>
        public void SetLinkLabel(int row, int column, string text, DashboardLinkData linkData) { SetLabel(row, column, text); }
        public void ShowBusy() { Busy = true; }
        public void HideBusy() { Busy = false; }
    }

    public class Chart : IDashboardChart
    {
        public Dictionary<string, double> Points = new Dictionary<string, double>();
        public string Warning;
        public void ClearData() { Points.Clear(); }
        /// <summary>
        /// A point with an existing name overwrites the earlier value.
        /// </summary>
        public void AddDataPoint(string name, double value) { Points[name] = value; }
        public void SetWarning(string warningMessage) { Warning = warningMessage; }
    }

    public class TransferView : IFileTransferProgress
    {
        public List<string> Headings = new List<string>();
        public event EventHandler CancelTransfer;
        /// <summary>
        /// Acts as the user pressing cancel by raising CancelTransfer.
        /// </summary>
        public void Cancel() { CancelTransfer(this, EventArgs.Empty); }
        public string WindowText { get; set; }
        /// <summary>
        /// Every heading set is kept in order; the getter returns the latest one, or null if none
        /// was set.
        /// </summary>
        public string Heading { get { return Headings.LastOrDefault(); } set { Headings.Add(value); } }
        public string FileLabel { get; set; }
        public string FileProgressLabel { get; set; }
        public string ProgressLabel { get; set; }
        public int FileProgress { get; set; }
        public int Progress { get; set; }
    }

    /// <summary>The main form with its Areas and Queues tabs.</summary>
    public class MainView : ISecureAreasView, IQueuesView
    {
        public Tree Areas = new Tree(), Queues = new Tree();
        public Grid Files = new Grid(), CodeIT = new Grid(), Users = new Grid(), QueueFiles = new Grid(), Uploads = new Grid(), BankLinkFiles = new Grid(), BankLinkUploads = new Grid();
        public Table Logins = new Table(), RecentFiles = new Table(), BankLink = new Table(), AreaLogins = new Table(), AreaFiles = new Table(), AreaBankLink = new Table();
        public Chart SpaceUsage = new Chart(), AreaUsage = new Chart(), AreaSpaceUsage = new Chart(), AreaFrequency = new Chart();
        public List<string> Messages = new List<string>(), Balloons = new List<string>();
        public bool Confirm = true;
        public string Destination;

        /// <summary>
        /// Each tree and grid of both tabs is a separate instance that the interface properties
        /// below hand out.
        /// </summary>
        public MainView()
        {
            // As the form does on selecting a tree node.
            Areas.Selected = n =>
            {
                // Any node whose context is an AreaTreeContext yields its area id; the folder id
                // is set only for category nodes, so selecting an area node gives folder 0, and a
                // node without such a context gives 0 for both.
                var c = n.Context as AreaTreeContext;
                SelectedTreeItemName = n.Text;
                SelectedAreaId = c == null ? 0 : c.AreaID;
                SelectedFolderId = c != null && c.Type == SecureAreaTreeContextTypes.category ? c.ID : 0;
            };
        }

        public void Open(SecureAreasPresenter p, string key)
        {
            // Selecting first sets SelectedAreaId and SelectedFolderId before the presenter is
            // told the context type; the cast throws if no node has the key.
            Areas.SelectNode(key);
            p.SetSecureAreaTreeContext(((AreaTreeContext)Areas[key].Context).Type);
        }

        public IDashboardChart SpaceUsageChart { get { return SpaceUsage; } }
        public IDashboardChart AreaUsageChart { get { return AreaUsage; } }
        public IDashboardTable DashboardTableLogins { get { return Logins; } }
        public IDashboardTable DashboardTableFiles { get { return RecentFiles; } }
        public IDashboardTable DashboardTableBanklink { get { return BankLink; } }
        public string DiskSpaceAllocated { get; set; }
        public string DiskSpaceUsed { get; set; }
        public string TotalNoAreas { get; set; }
        public IDashboardChart AreaSpaceUsageChart { get { return AreaSpaceUsage; } }
        public IDashboardChart AreaUsageFrequencyChart { get { return AreaFrequency; } }
        public IDashboardTable AreaDashboardTableLogins { get { return AreaLogins; } }
        public IDashboardTable AreaDashboardTableFiles { get { return AreaFiles; } }
        public IDashboardTable AreaDashboardTableBanklink { get { return AreaBankLink; } }
        public string AreaDiskSpaceUsed { get; set; }
        public string AreaNoFiles { get; set; }
        public ITreeView TreeViewAreas { get { return Areas; } }
        public IDataGrid FileList { get { return Files; } }
        public IDataGrid CodeITFileList { get { return CodeIT; } }
        public IDataGrid UsersGrid { get { return Users; } }
        public string SelectedTreeItemName { get; set; }
        public int SelectedAreaId { get; set; }
        public int SelectedFolderId { get; set; }
        public bool NewAreaButtonEnabled { get; set; }
        public bool RenameAreaButtonEnabled { get; set; }
        public bool DeleteAreaButtonEnabled { get; set; }
        public bool RefreshAreasButtonEnabled { get; set; }
        public bool AddFolderButtonEnabled { get; set; }
        public bool EditFolderButtonEnabled { get; set; }
        public bool DeleteFolderButtonEnabled { get; set; }
        public bool UploadFileButtonEnabled { get; set; }
        public bool SaveFilesButtonEnabled { get; set; }
        public bool DeleteFilesButtonEnabled { get; set; }
        public bool FilePropertiesButtonEnabled { get; set; }
        public bool FileMarkAsReadButtonEnabled { get; set; }
        public bool FileMarkAsUnreadButtonEnabled { get; set; }
        public bool CodeITEnableOnlineButtonEnabled { get; set; }
        public bool CodeITTakeOfflineButtonEnabled { get; set; }
        public bool CodeITDownloadButtonEnabled { get; set; }
        public bool CodeITDeleteButtonEnabled { get; set; }
        public bool UserAddButtonEnabled { get; set; }
        public bool UserEditButtonEnabled { get; set; }
        public bool UserDeleteButtonEnabled { get; set; }
        public bool CopyButtonEnabled { get; set; }
        public bool PasteButtonEnabled { get; set; }
        public SecureAreaTreeContextTypes SecureAreaTreeContext { get; set; }
        public ITreeView TreeViewQueues { get { return Queues; } }
        public QueueTreeContextTypes QueueTreeContext { get; set; }
        public IDataGrid QueueFileGrid { get { return QueueFiles; } }
        public IDataGrid FileUploadGrid { get { return Uploads; } }
        public IDataGrid BankLinkFileList { get { return BankLinkFiles; } }
        public IDataGrid BankLinkUploadGrid { get { return BankLinkUploads; } }
        public bool SelectAllButtonEnabled { get; set; }
        public bool SelectNoneButtonEnabled { get; set; }
        public bool RefreshButtonEnabled { get; set; }
        public bool UploadSelectedButtonEnabled { get; set; }
        public bool UploadAllButtonEnabled { get; set; }
        public bool DownloadSelectedButtonEnabled { get; set; }
        public bool DownloadAllButtonEnabled { get; set; }
        public bool DeleteSelectedButtonEnabled { get; set; }
        public bool QueueFilePropertiesButtonEnabled { get; set; }
        public bool QueueFileMarkAsReadButtonEnabled { get; set; }
        public bool NotifyStaffButtonEnabled { get; set; }
        public bool BankLinkEnableOnlineButtonEnabled { get; set; }
        public bool BankLinkTakeOfflineButtonEnabled { get; set; }
        public bool BankLinkDownloadButtonEnabled { get; set; }
        public bool BankLinkDeleteButtonEnabled { get; set; }
        public bool AllowFocus { get; set; }
        public bool AreasTabActive { get; set; }
        public bool QueuesTabActive { get; set; }
        public bool ContentTabActive { get; set; }
        /// <summary>
        /// Answers every prompt with Confirm, which starts as true.
        /// </summary>
        public bool ConfirmAction(string caption, string message) { return Confirm; }
        /// <summary>
        /// Destination is null unless a test sets it.
        /// </summary>
        public string GetDestinationFolder(string fileName, string filter) { return Destination; }
        /// <summary>
        /// Behaves as if the user picked no files.
        /// </summary>
        public IList<string> SelectFiles() { return new string[0]; }
        public void ShowBusy(string message) { }
        public void ShowBusy(string message, int current, int total) { }
        public void HideBusy() { }
        /// <summary>
        /// Locked because messages may come from other threads while a test reads the list.
        /// </summary>
        public void ShowUserMessage(TraceLevel severity, string message) { lock (Messages) Messages.Add(message); }
        public void ShowUserMessageAsync(TraceLevel severity, string message) { ShowUserMessage(severity, message); }
        public void ShowBalloonTip(string caption, string message) { lock (Balloons) Balloons.Add(caption + ": " + message); }
        public void HideBalloonTip() { }
        public void SetMainTab(MainPageTabs tab) { }
        /// <summary>
        /// InvokeRequired is false, and Invoke and BeginInvoke run the delegate at once on the
        /// calling thread; BeginInvoke returns null, so EndInvoke has nothing to wait on.
        /// </summary>
        public bool InvokeRequired { get { return false; } }
        public IAsyncResult BeginInvoke(Delegate method, object[] args) { method.DynamicInvoke(args); return null; }
        public object EndInvoke(IAsyncResult result) { return null; }
        public object Invoke(Delegate method, object[] args) { return method.DynamicInvoke(args); }
    }
}
