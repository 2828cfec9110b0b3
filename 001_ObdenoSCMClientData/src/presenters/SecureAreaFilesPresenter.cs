/*
 * Fills the file grid of the secure areas screen off the UI thread and keeps the grid's file
 * buttons in step with its selection. The constructor hooks the grid's selection event and
 * declares its columns. GetFileList clears the grid, shows a busy message and starts a
 * BackgroundWorker whose DoWork picks the service call by tree context and turns the answer into
 * WebSpaceFile objects. Its completion then puts the list in the grid or reports the error, hiding
 * the busy message either way.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    /// <summary>
    /// Presenter for the file grid of the secure areas screen: a folder's files, an area's unread
    /// files or the expired files of all areas, shown as WebSpaceFile rows.
    /// </summary>
    public class SecureAreaFilesPresenter
    {
        /// <summary>
        /// The screen whose file grid, busy message and file buttons this presenter drives; set
        /// once in the constructor.
        /// </summary>
        private ISecureAreasView secureAreasView;
        private IViewLoader viewLoader;

        public SecureAreaFilesPresenter(ISecureAreasView view, IViewLoader viewLoader)
        {
            this.secureAreasView = view;
            this.viewLoader = viewLoader;

            this.secureAreasView.FileList.SelectionChanged += new EventHandler<GridSelectionData>(this.HandleFileListSelectionChanged);

            // The third argument of each column matches a WebSpaceFile property that ToFiles
            // fills: Title, Description, DateCreated, EnableTo and Size.
            List<SCMGridColumn> columns = new List<SCMGridColumn>();
            columns.Add(new SCMGridColumn("Name", "fileGridCol1", "Title", true, 200));
            columns.Add(new SCMGridColumn("Description", "fileGridCol2", "Description", true, 200));
            columns.Add(new SCMGridColumn("Date Modified", "fileGridCol3", "DateCreated", true, 120));
            columns.Add(new SCMGridColumn("Enable To", "fileGridCol4", "EnableTo", true, 90));
            columns.Add(new SCMGridColumn("Size", "fileGridCol5", "Size", true, 80));
            this.secureAreasView.FileList.InitialiseColumns(columns);
        }

        /// <summary>
        /// For a context that names no area or folder (expired files).
        /// </summary>
        public void GetFileList(SecureAreaTreeContextTypes context)
        {
            // The ids go out as 0: the expired-files branch never reads them, but any other
            // context would reach the folder branch and ask for area 0, folder 0.
            this.GetFileList(0, 0, context);
        }

        /// <summary>
        /// Expired files come from GetExpiredFiles, unread files from GetWebSpaceNewFiles, and a
        /// folder's files from GetWebSpaceFiles.
        /// </summary>
        public void GetFileList(int secureAreaId, int folderId, SecureAreaTreeContextTypes context)
        {
            this.secureAreasView.ShowBusy("Getting file list");
            // Clearing the grid first keeps the previous folder's files from showing while the new
            // list loads.
            this.secureAreasView.FileList.GridDataSource = null;

            var worker = new BackgroundWorker();
            worker.DoWork += new DoWorkEventHandler(this.GetFileListAsync);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.GetFileListComplete);
            // The three values travel boxed in one object array that GetFileListAsync unboxes by
            // position, so the order here and there must match.
            worker.RunWorkerAsync(new object[] { secureAreaId, folderId, context });
        }

        /// <summary>
        /// Runs on a thread-pool thread, so it touches only the service and local lists, never the
        /// view; any exception thrown here is caught by the worker and arrives as e.Error.
        /// </summary>
        private void GetFileListAsync(object sender, DoWorkEventArgs e)
        {
            object[] arguments = (object[])e.Argument;
            int secureAreaId = (int)arguments[0];
            int folderId = (int)arguments[1];
            List<WebSpaceFile> files = new List<WebSpaceFile>();

            switch ((SecureAreaTreeContextTypes)arguments[2])
            {
                case SecureAreaTreeContextTypes.expiredfiles:
                    // Only the first table is read and every row is kept, since expired files span
                    // all areas.
                    files.AddRange(ToFiles(SCMServiceFactory.WebService.GetExpiredFiles(Globals.WSSettings).Tables[0].Select()));
                    break;
                case SecureAreaTreeContextTypes.unreadfiles:
                    // Unread files come already typed from the service; the other two branches get
                    // DataSets and convert their rows.
                    files.AddRange(SCMServiceFactory.WebService.GetWebSpaceNewFiles(Globals.WSSettings, secureAreaId));
                    break;
                default:
                    // The "file" table may hold more than this folder; only its own files are shown.
                    DataTable table = SCMServiceFactory.WebService.GetWebSpaceFiles(Globals.WSSettings, secureAreaId, folderId).Tables["file"];
                    // For area 3, folder 12 the filter is "SecureAreaID = 3 and CategoryID = 12";
                    // a missing "file" table makes this line throw, which ends in the error branch
                    // of GetFileListComplete.
                    files.AddRange(ToFiles(table.Select(string.Format("SecureAreaID = {0} and CategoryID = {1}", secureAreaId, folderId))));
                    break;
            }
            // AddRange has already run the lazy ToFiles iterators, so all row conversion happens
            // on the worker thread.
            e.Result = files;
        }

        private void GetFileListComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            // e.Error is checked first because reading e.Result after DoWork threw raises an
            // exception.
            if (e.Error == null)
            {
                this.secureAreasView.FileList.GridDataSource = e.Result as List<WebSpaceFile>;
                this.secureAreasView.HideBusy();
            }
            else
            {
                this.secureAreasView.HideBusy();
                // ToString includes the exception's type and stack trace, so the whole text is
                // shown to the user.
                this.secureAreasView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
            }
        }

        /// <summary>
        /// Rows of the service's file tables: ID, SecureAreaID, CategoryID, FileSize, FileLabel (the
        /// extension), obName (the title), FileDescription, DateCreated, EnableFrom, EnableTo and
        /// location.
        /// </summary>
        private static IEnumerable<WebSpaceFile> ToFiles(DataRow[] rows)
        {
            // Rows convert one at a time as the caller enumerates; a DBNull in a numeric or date
            // column makes Convert throw, while a DBNull text column becomes an empty string.
            foreach (DataRow row in rows)
            {
                WebSpaceFile file = new WebSpaceFile();
                file.ID = Convert.ToInt32(row["ID"]);
                file.SecureAreaId = Convert.ToInt32(row["SecureAreaID"]);
                file.FolderID = Convert.ToInt32(row["CategoryID"]);
                // FileSize goes through Convert.ToInt32, so a value above Int32.MaxValue throws
                // OverflowException.
                file.Size = Convert.ToInt32(row["FileSize"]);
                file.Label = row["FileLabel"].ToString();
                file.Title = row["obName"].ToString();
                file.Description = row["FileDescription"].ToString();
                file.DateCreated = Convert.ToDateTime(row["DateCreated"]);
                file.EnableFrom = Convert.ToDateTime(row["EnableFrom"]);
                file.EnableTo = Convert.ToDateTime(row["EnableTo"]);
                file.FolderPath = row["location"].ToString();
                yield return file;
            }
        }

        /// <summary>
        /// Properties needs exactly one selected file; the other file buttons take several.
        /// </summary>
        private void HandleFileListSelectionChanged(object sender, GridSelectionData e)
        {
            // With no rows selected all six buttons are off, one row turns all on, and three rows
            // turn on all but Properties.
            bool selected = e.SelectedItems.Count > 0;

            this.secureAreasView.SaveFilesButtonEnabled = selected;
            this.secureAreasView.DeleteFilesButtonEnabled = selected;
            this.secureAreasView.FileMarkAsReadButtonEnabled = selected;
            this.secureAreasView.FileMarkAsUnreadButtonEnabled = selected;
            this.secureAreasView.CopyButtonEnabled = selected;
            this.secureAreasView.FilePropertiesButtonEnabled = e.SelectedItems.Count == 1;
        }
    }
}
