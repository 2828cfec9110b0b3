/*
 * Drives the secure-areas screen end to end against the shared SCM fixture. Each test builds a
 * SecureAreasPresenter over an in-memory MainView and Loader, selects tree nodes or grid rows as a
 * user would, calls presenter commands and checks the resulting view and service state. Dialogs
 * run inline: the test assigns a Loader delegate that builds the dialog's presenter on a small
 * view class, fills its fields and returns its result. Steps that change a grid are wrapped in
 * Grid.Reload, so assertions read rows only after the asynchronous load has landed. Service data
 * is created through the fixture's service object or a separate Wss session before the screen is
 * opened.
 */
using System;
using System.Data;
using System.Linq;
using System.Text;
using Obdeno.SCMClient.Data;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.presenters;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;
using Xunit;

namespace CSharpTests.SCM
{
    /// <summary>
    /// Joins the "SCM" collection, so the server, the data folder and the login are shared with the
    /// other SCM test classes, and these tests never run in parallel with them.
    /// </summary>
    [Collection("SCM")]
    public class ScmAreaTests
    {
        readonly ScmFixture fx;
        /// <summary>
        /// xUnit builds a new instance for each test, so view and loader start empty every time
        /// while the fixture persists.
        /// </summary>
        readonly MainView view = new MainView();
        readonly Loader loader = new Loader();
        public ScmAreaTests(ScmFixture fx) { this.fx = fx; }

        /// <summary>
        /// The presenter is bound to this instance's view and loader, so it must be opened after
        /// any loader delegates the test relies on at construction.
        /// </summary>
        SecureAreasPresenter Open() { return new SecureAreasPresenter(view, loader); }
        /// <summary>
        /// Finds an area by node text rather than key, because a new area's id is only known once
        /// the tree is filled; throws if no node has that text and takes the first one when several
        /// do.
        /// </summary>
        int AreaOf(string name) { return ((AreaTreeContext)view.Areas.Nodes.First(n => n.Text == name).Context).AreaID; }
        /// <summary>
        /// Titles of the file grid's current rows, in grid order.
        /// </summary>
        string[] FileTitles() { return view.Files.Rows.Select(r => ((WebSpaceFile)r.RowObject).Title).ToArray(); }

        /// <summary>
        /// NewAreaId carries the id that NewAreaPresenter reports back after creating the area.
        /// </summary>
        class NewAreaDialog : Dialog, INewAreaDialog { public string AreaName { get; set; } public int NewAreaId { get; set; } }

        [Fact]
        public void SecureAreas_TreeAreasFoldersAndCopyPasteOfFiles()
        {
            SecureAreasPresenter p = Open();
            Assert.Equal("Acme Ltd", view.Areas["Area:" + fx.Area].Text);
            Assert.Equal("Accounts", view.Areas[string.Format("Category:{0}:{1}", fx.Area, fx.Folder)].Text);

            // Runs the new-area dialog inline: the presenter creates "Beta", and the delegate
            // returns the new id, or 0 when CreateArea fails.
            loader.NewArea = () => { var d = new NewAreaDialog(); var np = new NewAreaPresenter(d); d.AreaName = "Beta"; return np.CreateArea() ? d.NewAreaId : 0; };
            p.CreateNewArea();
            int beta = AreaOf("Beta");
            // For an area node the area id is passed as both the area and the item id; the old and
            // new names are both given.
            Assert.True(p.SaveTreeItemName(SecureAreaTreeContextTypes.securearea, beta, beta, 0, "Beta", "Beta Ltd"));
            // The area must be selected first so that AddFolder knows which area the folder goes
            // under.
            view.Areas.SelectNode("Area:" + beta);
            p.AddFolder();
            // AddFolder appends its node to the tree's flat list, so the last node is the new
            // folder.
            Node folder = view.Areas.Nodes.Last();
            int folderId = ((AreaTreeContext)folder.Context).ID;
            Assert.True(p.SaveTreeItemName(SecureAreaTreeContextTypes.category, beta, folderId, 0, "New Folder", "Invoices"));
            // Rebuilding the whole tree from the service shows that both renames were stored, not
            // only displayed.
            p.RefreshAllAreas();
            Assert.Equal("Beta Ltd", view.Areas["Area:" + beta].Text);
            Assert.Equal("Invoices", view.Areas[folder.Key].Text);
            view.Areas.SelectNode(folder.Key);
            p.DeleteFolder();
            Assert.Null(view.Areas[folder.Key]);

            // Copy a file from Acme's Accounts into Beta's new folder.
            fx.Service.AddUserFile(fx.Area, fx.Folder, "Ledger", "xls", Encoding.ASCII.GetBytes("ledger"));
            view.Areas.SelectNode("Area:" + beta);
            p.AddFolder();
            string target = view.Areas.Nodes.Last().Key;
            // Opening the source folder loads its files; Reload waits for that load so the
            // selection below finds the row.
            view.Files.Reload(() => view.Open(p, string.Format("Category:{0}:{1}", fx.Area, fx.Folder)));
            view.Files.Select(r => ((WebSpaceFile)r.RowObject).Title == "Ledger");
            // The paste button is checked after copying, as it only turns on once the clipboard
            // holds a selection.
            p.AddSelectedFilesToClipboard();
            Assert.True(view.PasteButtonEnabled);
            view.Files.Reload(() => view.Open(p, target));
            // The target folder was just created and is empty, so after the paste it must hold
            // exactly the copied file.
            view.Files.Reload(() => p.PasteSelectedFiles());
            Assert.Equal(new[] { "Ledger" }, FileTitles());

            view.Areas.SelectNode("Area:" + beta);
            // MainView.ConfirmAction returns true by default, so the delete proceeds without a
            // prompt and the tree's selection falls back to the dashboard node.
            p.DeleteCurrentArea();
            Assert.Null(view.Areas["Area:" + beta]);
            Assert.Equal("Dashboard", view.Areas.SelectedNodeKey);
        }

        [Fact]
        public void Dashboards_ShowSiteAndAreaFigures()
        {
            // The login and the file are recorded before the presenter opens, so the first
            // dashboard load already includes them.
            fx.Service.RecordAreaLogin(fx.Area, "jo", DateTime.Now);
            fx.Service.AddUserFile(fx.Area, fx.Folder, "Budget", "xls", new byte[2048]);
            SecureAreasPresenter p = Open();
            p.RefreshAllAreas();
            view.Open(p, "Dashboard");
            // Dashboard tables fill in the background; WaitFor polls until all three have hidden
            // their busy state before any label is read.
            ScmFixture.WaitFor(() => !view.Logins.Busy && !view.RecentFiles.Busy && !view.BankLink.Busy);
            // Table labels are keyed "row,column", so "0,1" is the first row's second column.
            Assert.Equal("Acme Ltd  [jo]", view.Logins.Labels["0,1"]);
            Assert.Equal("Acme Ltd/Accounts/Budget", view.RecentFiles.Labels["0,1"]);
            Assert.Equal("500 MB", view.DiskSpaceAllocated);
            Assert.True(view.SpaceUsage.Points.ContainsKey("Free Space"));
            Assert.True(view.AreaUsage.Points["Acme Ltd"] >= 1);

            view.Open(p, "Area:" + fx.Area);
            // The area dashboard is ready only when both tables are idle and the frequency chart
            // holds its seven points.
            ScmFixture.WaitFor(() => !view.AreaLogins.Busy && !view.AreaFiles.Busy && view.AreaFrequency.Points.Count == 7);
            Assert.Equal("jo", view.AreaLogins.Labels["0,1"]);
            // Frequency points are keyed by date in dd/MM form, so the login recorded earlier must
            // count towards today's point.
            Assert.True(view.AreaFrequency.Points[DateTime.Now.ToString("dd/MM")] >= 1);
            Assert.Equal(SecureAreaTreeContextTypes.securearea, view.SecureAreaTreeContext);
        }

        /// <summary>
        /// Only the properties the test sets or reads keep values; the events and write-only
        /// setters discard whatever the presenter sends.
        /// </summary>
        class NewUserView : Dialog, INewUserView
        {
            public event EventHandler UseEmailForUsernameCheckChanged { add { } remove { } }
            public event EventHandler AutoGeneratePasswordCheckChanged { add { } remove { } }
            public string UserEmail { get; set; }
            public string UserFirstName { get; set; }
            public string UserLastName { get; set; }
            public string UserName { get; set; }
            public string UserPassword { get; set; }
            public bool AutoGeneratePassword { get; set; }
            public bool UseEmailForUsername { get; set; }
            public bool UserDetailsVisible { set { } }
            public bool UserNameEnabled { set { } }
            public bool UserPasswordEnabled { set { } }
            public bool UserLoginDetailsVisible { set { } }
            public bool EmailComboEnabled { get; set; }
            public DataTable EmailComboDataSource { set { } }
            public bool BackButtonVisible { get; set; }
            public bool ContinueButtonVisible { get; set; }
            public bool LinkButtonVisible { get; set; }
            public bool CreateButtonVisible { get; set; }
        }

        /// <summary>
        /// The permissions tree is a Tree, so the test can look up a folder's checked state by node
        /// key.
        /// </summary>
        class EditUserView : Dialog, IEditUserView
        {
            public Tree Tree = new Tree();
            public event EventHandler UseEmailForUsernameCheckChanged { add { } remove { } }
            public string UserFirstName { get; set; }
            public string UserLastName { get; set; }
            public string UserEmail { get; set; }
            public string UserName { get; set; }
            public bool UserNameEnabled { set { } }
            public bool UseEmailForUsername { get; set; }
            public DataTable UserApplicationsDataSource { set { } }
            public bool ConfirmAction(string caption, string message) { return true; }
            public ITreeView FoldersPermissionsTree { get { return Tree; } }
        }

        [Fact]
        public void AreaUsers_ListAddEditAndDelete()
        {
            SecureAreasPresenter p = Open();
            // Opening a "Users:" node loads the users grid; Reload waits for that load before the
            // count is taken.
            view.Users.Reload(() => view.Open(p, "Users:" + fx.Area));
            int before = view.Users.RowCount;
            loader.AddUser = area =>
            {
                var v = new NewUserView { UserEmail = "kim@example.com" };
                var np = new NewUserPresenter(v, area);
                // LookUpUser must leave the create button visible before the test fills in the
                // first name and creates the user.
                np.LookUpUser();
                Assert.True(v.CreateButtonVisible);
                v.UserFirstName = "Kim";
                return np.CreateUser();
            };
            // AddUser shows the dialog through Loader and reloads the grid, so one more row must
            // appear.
            view.Users.Reload(() => p.UsersPresenter.AddUser());
            Assert.Equal(before + 1, view.Users.RowCount);

            view.Users.Select(r => (string)r.RowData["email"] == "kim@example.com");
            loader.EditUser = (row, area) =>
            {
                var v = new EditUserView();
                // The edit presenter fills the view from the selected row: the user name is
                // expected to be the email used at creation, and the sample folder is expected to
                // be checked in the permission tree.
                var ep = new EditUserPresenter(v, row, area);
                Assert.Equal("kim@example.com", v.UserName);
                string folderKey = string.Format("Category:{0}:{1}", fx.Area, fx.Folder);
                Assert.True(v.Tree[folderKey].Checked);
                v.UserLastName = "Lee";
                return ep.SaveUserDetails();
            };
            p.UsersPresenter.EditUser();
            view.Users.Reload(() => p.UsersPresenter.RefreshUsersGrid());
            // Single throws if the email matches no row or more than one.
            DataRow kim = view.Users.Rows.Select(r => r.RowData).Single(r => (string)r["email"] == "kim@example.com");
            // The name column combines the first name given at creation with the last name saved
            // by the edit, joined by a space.
            Assert.Equal("Kim Lee", kim["name"]);

            view.Users.Select(r => (string)r.RowData["email"] == "kim@example.com");
            p.UsersPresenter.DeleteUser();
            // Grid.Rows skips rows in the Deleted state, so the count drops at once; the refresh
            // below confirms that the service removed the user too.
            Assert.Equal(before, view.Users.RowCount);
            view.Users.Reload(() => p.UsersPresenter.RefreshUsersGrid());
            Assert.Equal(before, view.Users.RowCount);
        }

        [Fact]
        public void AreaFileLists_FolderUnreadAndExpiredFiles()
        {
            WebServiceSettings wss = fx.Wss();
            // A folder of its own keeps these files apart from those other tests add to the sample
            // folder.
            int folder = fx.Service.CreateCategory(wss, fx.Area, "Lists", "", 0);
            // The "Old" file's end date is yesterday, which is what puts it in the archive list.
            fx.Service.AddUserFile(fx.Area, folder, "Old", "txt", new byte[10], DateTime.Today.AddDays(-1));
            int read = fx.Service.AddUserFile(fx.Area, folder, "Read", "txt", new byte[10]);
            // Marking "Read" as read keeps it out of the unread list, while "Old" stays in it.
            fx.Service.SetFileReadAdmin(wss, fx.Area, read, true);
            SecureAreasPresenter p = Open();
            p.RefreshAllAreas();
            view.Files.Reload(() => view.Open(p, string.Format("Category:{0}:{1}", fx.Area, folder)));
            // Sorted before comparing because the grid's row order is not fixed.
            Assert.Equal(new[] { "Old", "Read" }, FileTitles().OrderBy(t => t));
            view.Files.Reload(() => view.Open(p, "Unread:" + fx.Area));
            Assert.Contains("Old", FileTitles());
            Assert.DoesNotContain("Read", FileTitles());
            view.Files.Reload(() => view.Open(p, "Archive"));
            Assert.Equal(new[] { "Old" }, FileTitles());
        }

        class FileView : Dialog, IFilePropertiesView
        {
            public bool DataChanged { get; set; }
            public string ParentFolderName { get; set; }
            public string FileLabel { get; set; }
            public int FileSize { get; set; }
            public string FileTitle { get; set; }
            public string FileDescription { get; set; }
            public DateTime EnableFrom { get; set; }
            public DateTime EnableTo { get; set; }
        }

        class FolderView : Dialog, IFolderPropertiesView { public DataTable Permissions; public DataTable FolderPermissionsDataSource { set { Permissions = value; } } }

        [Fact]
        public void FileAndFolderProperties_ShowAndSave()
        {
            WebServiceSettings wss = fx.Wss();
            int folder = fx.Service.CreateCategory(wss, fx.Area, "Props", "", 0);
            fx.Service.AddUserFile(fx.Area, folder, "Minutes", "doc", new byte[100]);
            // CreateUser returns an empty string on success; the new user gives the folder's
            // permissions table a row to check.
            Assert.Equal("", fx.Service.CreateUser(wss, fx.Area, "ann@example.com", "Ann", "Bell", "ann", "pw"));
            SecureAreasPresenter p = Open();
            p.RefreshAllAreas();
            view.Files.Reload(() => view.Open(p, string.Format("Category:{0}:{1}", fx.Area, folder)));
            var file = (WebSpaceFile)view.Files.Rows.Single().RowObject;
            var fv = new FileView();
            var fp = new FilePropertiesPresenter(fv, file);
            // InitialiseView copies the file's title, label and parent folder path into the view.
            fp.InitialiseView();
            Assert.Equal("Minutes", fv.FileTitle);
            Assert.Equal("doc", fv.FileLabel);
            Assert.Equal("/Props", fv.ParentFolderName);
            fv.FileTitle = "Board minutes";
            // DataChanged is raised along with the edit, as a form would after the user types.
            fv.DataChanged = true;
            fp.SaveProperties();
            // RefreshCurrentView reloads the open folder, so the saved title is read back from the
            // service.
            view.Files.Reload(() => p.RefreshCurrentView());
            Assert.Equal(new[] { "Board minutes" }, FileTitles());

            var dv = new FolderView();
            // The constructor fills Permissions through the view's FolderPermissionsDataSource
            // setter.
            var dp = new FolderPropertiesPresenter(dv, fx.Area, folder);
            // The row index is what SetFolderPermission takes; FindIndex returns -1 when no row
            // has that name.
            int ann = dv.Permissions.Rows.Cast<DataRow>().ToList().FindIndex(r => (string)r["Name"] == "Ann Bell");
            Assert.True((bool)dv.Permissions.Rows[ann]["CanView"]);
            dp.SetFolderPermission(ann, false);
            Assert.True(dp.SaveFolderDetails());
            // A second presenter on the same view reloads Permissions from the service, so the
            // assertion below reads the saved state.
            new FolderPropertiesPresenter(dv, fx.Area, folder);
            Assert.False((bool)dv.Permissions.Rows[ann]["CanView"]);
        }
    }
}
