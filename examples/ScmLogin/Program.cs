// Example: a caller's part for logging in to an SCM site and listing its secure areas with
// Obdeno.SCMClient.Data's LoginPresenter and SecureAreasPresenter and minimal views.
// Usage: mono ScmLogin.exe <site, e.g. 127.0.0.1:8780> <user> <password>
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Threading;
using Obdeno.SCMClient.Data;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.presenters;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

class Program
{
    /// <summary>
    /// Logs in with the three command-line arguments, so fewer than three throws
    /// IndexOutOfRangeException. It waits up to 60,000 ms, one minute, for the login to finish. On
    /// a timeout or failure it prints the status text and returns 1. Otherwise it prints the
    /// progress text, lists the areas and returns 0.
    /// </summary>
    static int Main(string[] args)
    {
        var loader = new Loader();
        // The view keeps the same loader so that its StatusText setter can signal the Done event
        // that Main waits on.
        var login = new LoginView { Url = args[0], Username = args[1], Password = args[2], Loader = loader };
        var presenter = new LoginPresenter(login, loader);
        presenter.DoLogin();
        // Done is set either by CloseLoginView or by any non-empty status text. LoggedIn is
        // checked as well, because a status message alone ends the wait without LoadMainFormView
        // having been called.
        if (!loader.Done.WaitOne(60000) || !loader.LoggedIn)
        {
            Console.WriteLine(login.StatusText);
            return 1;
        }
        Console.WriteLine(login.ProgressText);
        var areas = new AreasView();
        // The presenter is not kept. The next line prints whatever nodes the tree holds once this
        // constructor returns, so an empty list prints nothing.
        new SecureAreasPresenter(areas, loader);
        // Each entry was already formatted by Tree.AddNode as the padded key followed by the node
        // text.
        foreach (string node in areas.Tree.Nodes) Console.WriteLine(node);
        return 0;
    }
}

/// <summary>
/// Gives the presenters a view loader that opens nothing. Only LoadMainFormView and CloseLoginView
/// have an effect. Dialogs answer false, 0 or null, and the other load and close calls return at
/// once.
/// </summary>
class Loader : IViewLoader
{
    /// <summary>
    /// Starts unset and, being a manual-reset event, stays signalled once set, so a Set that comes
    /// before Main's WaitOne is not lost.
    /// </summary>
    public ManualResetEvent Done = new ManualResetEvent(false);
    /// <summary>
    /// Only LoadMainFormView sets this. Main reads it after the wait to tell a successful login
    /// from one that ended with a status message.
    /// </summary>
    public bool LoggedIn;
    public void LoadMainFormView() { LoggedIn = true; }
    public void CloseLoginView() { Done.Set(); }
    public void LoadLoginView() { }
    public bool ShowLoginOptionsDialog() { return false; }
    public bool ShowOptionsDialog(OptionGroups activeGroup) { return false; }
    public void CloseMainFormView() { }
    public IFileTransferProgress ShowFileTransferProgress() { return null; }
    public void CloseFileTransferProgress() { }
    public bool ShowFilePropertiesDialog(WebSpaceFile file) { return false; }
    public bool ShowAddUserDialog(int webSpaceId) { return false; }
    public bool ShowEditUserDialog(DataRow userDetails, int webSpaceId) { return false; }
    public int ShowNewAreaDialog() { return 0; }
    public bool ShowFolderPropertiesDialog(int secureAreaid, int folderId) { return false; }
}

/// <summary>
/// Holds the login form's values for the presenter. Url, Username and Password come from Main, and
/// messages are printed to the console.
/// </summary>
class LoginView : ILoginView
{
    string status;
    public string Url { get; set; }
    public string Username { get; set; }
    public string Password { get; set; }
    public bool SavePassword { get; set; }
    public bool ButtonsVisible { get; set; }
    public bool ShowBusy { get; set; }
    public string ProgressText { get; set; }
    // A failed login ends with the status text set.
    public string StatusText { get { return status; } set { status = value; if (!string.IsNullOrEmpty(value)) Loader.Done.Set(); } }
    public string CopyrightNotice { set { } }
    public bool FormEnabled { get; set; }
    /// <summary>
    /// This must be assigned before the presenter sets a non-empty StatusText, since the setter
    /// reads Loader.Done. Main assigns it in the object initializer.
    /// </summary>
    public Loader Loader;
    public void ShowUserMessage(TraceLevel severity, string message) { Console.WriteLine(message); }
}

/// <summary>
/// Records each added node as one text line and ignores selection, icons, editing and checking. Its
/// events keep no handlers because add and remove do nothing.
/// </summary>
class Tree : ITreeView
{
    public List<string> Nodes = new List<string>();
    public event EventHandler<TreeviewNodeData> NodeSelected { add { } remove { } }
    public event EventHandler<TreeviewNodeData> CheckChanged { add { } remove { } }
    public TreeNodeSummary SelectedNodeSummary { get { return null; } }
    public string SelectedNodeKey { get; set; }
    public void SelectNode(string nodeKey) { SelectedNodeKey = nodeKey; }
    /// <summary>
    /// Clearing the list means a presenter that reloads the tree replaces the earlier lines rather
    /// than adding to them.
    /// </summary>
    public void ClearNodes() { Nodes.Clear(); }
    /// <summary>
    /// "{0,-20}" left-aligns the key in 20 columns. Key "12" with text "Sales" gives "12", 18
    /// spaces, one more space, then "Sales". Keys longer than 20 are not cut. parentKey and context
    /// are dropped, so nesting does not show.
    /// </summary>
    public void AddNode(string parentKey, string key, string nodeText, object context) { Nodes.Add(string.Format("{0,-20} {1}", key, nodeText)); }
    /// <summary>
    /// The icon is ignored, so both overloads add the same line.
    /// </summary>
    public void AddNode(string parentKey, string key, string nodeText, object context, TreeIcons iconIndex) { AddNode(parentKey, key, nodeText, context); }
    public void EditNode(string key) { }
    public void RemoveNode(string key) { }
    public void ExpandNode(string key) { }
    public void SetNodeIcon(string key, TreeIcons icon) { }
    public void ShowNodeEnabled(string key, bool enabled) { }
    public IList<TreeNodeSummary> GetNodesSummary() { return null; }
    public IList<TreeNodeSummary> GetCheckedNodesSummary() { return null; }
    public void SetNodeChecked(string key, bool isChecked) { }
}

// Only the tree is used for listing areas; the rest of the form is left blank.
class AreasView : ISecureAreasView
{
    /// <summary>
    /// The field has the concrete Tree type so that Main can read Nodes. TreeViewAreas hands the
    /// same instance to the presenter.
    /// </summary>
    public Tree Tree = new Tree();
    public ITreeView TreeViewAreas { get { return Tree; } }
    public IDashboardChart SpaceUsageChart { get; set; }
    public IDashboardChart AreaUsageChart { get; set; }
    public IDashboardTable DashboardTableLogins { get; set; }
    public IDashboardTable DashboardTableFiles { get; set; }
    public IDashboardTable DashboardTableBanklink { get; set; }
    public string DiskSpaceAllocated { set { } }
    public string DiskSpaceUsed { set { } }
    public string TotalNoAreas { set { } }
    public IDashboardChart AreaSpaceUsageChart { get; set; }
    public IDashboardChart AreaUsageFrequencyChart { get; set; }
    public IDashboardTable AreaDashboardTableLogins { get; set; }
    public IDashboardTable AreaDashboardTableFiles { get; set; }
    public IDashboardTable AreaDashboardTableBanklink { get; set; }
    public string AreaDiskSpaceUsed { set { } }
    public string AreaNoFiles { set { } }
    public IDataGrid FileList { get; set; }
    public IDataGrid CodeITFileList { get; set; }
    public IDataGrid UsersGrid { get; set; }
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
    public bool AllowFocus { set { } }
    public bool AreasTabActive { get; set; }
    public bool QueuesTabActive { get; set; }
    public bool ContentTabActive { get; set; }
    /// <summary>
    /// Returning false declines every action that asks for confirmation.
    /// </summary>
    public bool ConfirmAction(string caption, string message) { return false; }
    public string GetDestinationFolder(string fileName, string filter) { return null; }
    public IList<string> SelectFiles() { return null; }
    public void ShowBusy(string message) { }
    public void ShowBusy(string message, int current, int total) { }
    public void HideBusy() { }
    public void ShowUserMessage(TraceLevel severity, string message) { Console.WriteLine(message); }
    /// <summary>
    /// Prints at once on the calling thread, just as the synchronous method does.
    /// </summary>
    public void ShowUserMessageAsync(TraceLevel severity, string message) { Console.WriteLine(message); }
    public void ShowBalloonTip(string caption, string message) { }
    public void HideBalloonTip() { }
    public void SetMainTab(MainPageTabs tab) { }
    /// <summary>
    /// Returning false tells callers they may use the view directly from any thread instead of
    /// marshalling through Invoke.
    /// </summary>
    public bool InvokeRequired { get { return false; } }
    /// <summary>
    /// Runs the delegate at once on the calling thread and returns null, so EndInvoke gives null
    /// rather than the delegate's result. An exception thrown by the delegate comes out of this
    /// call wrapped in TargetInvocationException.
    /// </summary>
    public IAsyncResult BeginInvoke(Delegate method, object[] args) { method.DynamicInvoke(args); return null; }
    public object EndInvoke(IAsyncResult result) { return null; }
    /// <summary>
    /// Runs the delegate synchronously and returns its result.
    /// </summary>
    public object Invoke(Delegate method, object[] args) { return method.DynamicInvoke(args); }
}
