/*
 * Drives a queues screen where a tree of queue contexts picks which grid is active, and each
 * public button action checks the view's QueueTreeContext and sends the call to the matching grid
 * or worker. The two local upload queues are built on BackgroundWorker threads: an embedded XSLT
 * turns each queued XML entry into a DataTable row, and each row is then filled in from the
 * webspace cache and from the master file in the files folder. The client file list and the
 * BankLink file list come from the web service. The BankLink list is cached in one shared table
 * that all four BankLink views filter; it is fetched on first use and again only after Refresh
 * clears it. BankLink uploads parse each WDDX master file into a DataSet and send it with
 * UploadCodeIT, reporting progress in blocks of 100 per file. The constructor hooks the grid
 * events and then builds the tree and columns, so the view's grids must already exist when it
 * runs.
 */
namespace Obdeno.SCMClient.Data.presenters
{
    using Obdeno.SCMClient.Data;
    using Obdeno.SCMClient.Data.entities;
    using Obdeno.SCMClient.Data.FileTransfer;
    using Obdeno.SCMClient.Data.SCMService;
    using Obdeno.SCMClient.Data.views;
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;
    using System.Diagnostics;
    using System.IO;
    using System.Reflection;
    using System.Xml;
    using System.Xml.XPath;
    using System.Xml.Xsl;

    public class QueuesPresenter
    {
        /// <summary>
        /// The view that every grid, button flag, busy indicator and message goes through. It is
        /// also handed to FileWorker, BankLinkWorker and FileTransferWorker, so they report into
        /// the same screen.
        /// </summary>
        private IQueuesView queuesView;
        private IViewLoader viewLoader;
        /// <summary>
        /// Cached BankLink file list from the web service. Null means the next RenderBankLinkFiles
        /// call fetches it again. The four BankLink contexts share this one table and differ only
        /// in the RowFilter set on its DefaultView.
        /// </summary>
        private DataTable bankLinkFilesDataTable;
        /// <summary>
        /// Created once in the constructor and used for every action on the client files grid:
        /// save, delete, properties, read status and opening a file.
        /// </summary>
        private FileWorker fileWorker;

        public QueuesPresenter(IQueuesView view, IViewLoader viewLoader)
        {
            queuesView = view;
            this.viewLoader = viewLoader;
            fileWorker = new FileWorker(view, viewLoader);
            // Both upload grids share one selection handler, so the Upload Selected and Delete
            // Selected buttons follow whichever upload grid last changed its selection.
            queuesView.FileUploadGrid.SelectionChanged += new EventHandler<GridSelectionData>(HandleUploadGridSelectionChanged);
            queuesView.FileUploadGrid.RowDoubleClicked += new EventHandler(HandleFileUploadGridDoubleClick);
            queuesView.BankLinkUploadGrid.SelectionChanged += new EventHandler<GridSelectionData>(HandleUploadGridSelectionChanged);
            queuesView.BankLinkFileList.SelectionChanged += new EventHandler<GridSelectionData>(HandleBankLinkFileGridSelectionChanged);
            queuesView.QueueFileGrid.SelectionChanged += new EventHandler<GridSelectionData>(HandleFileGridSelectionChanged);
            queuesView.QueueFileGrid.RowDoubleClicked += new EventHandler(HandleFileGridDoubleClick);
            // Runs last, after the events are hooked, so any selection changes raised while the
            // tree and grids are being set up already reach the handlers above.
            InitialiseQueues();
        }

        public void SetQueueTreeContext(QueueTreeContextTypes context)
        {
            // The context is stored before anything else because later code reads it back from the
            // view. RenderBankLinkFiles passes it to its worker, and the BankLink selection
            // handler uses it to decide the online and offline buttons.
            queuesView.QueueTreeContext = context;

            //Disable all buttons.
            queuesView.SelectAllButtonEnabled = false;
            queuesView.SelectNoneButtonEnabled = false;
            queuesView.RefreshButtonEnabled = false;
            queuesView.UploadSelectedButtonEnabled = false;
            queuesView.UploadAllButtonEnabled = false;
            queuesView.DownloadSelectedButtonEnabled = false;
            queuesView.DownloadAllButtonEnabled = false;
            queuesView.DeleteSelectedButtonEnabled = false;
            queuesView.QueueFilePropertiesButtonEnabled = false;
            queuesView.QueueFileMarkAsReadButtonEnabled = false;
            queuesView.NotifyStaffButtonEnabled = false;

            queuesView.BankLinkEnableOnlineButtonEnabled = false;
            queuesView.BankLinkTakeOfflineButtonEnabled = false;
            queuesView.BankLinkDownloadButtonEnabled = false;
            queuesView.BankLinkDeleteButtonEnabled = false;

            // The none context used by the two root nodes matches no case, so choosing a root node
            // leaves every button disabled and loads nothing.
            switch (context)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    queuesView.RefreshButtonEnabled = true;
                    // The tree node is selected here so that the tree matches the context when it
                    // is set from code, as ShowUploadQueue does. The files context does not select
                    // its node.
                    queuesView.TreeViewQueues.SelectNode("FileUploadQueue");
                    RefreshUploadQueue();
                    break;

                case (QueueTreeContextTypes.files):
                    queuesView.RefreshButtonEnabled = true;
                    RefreshFileQueue();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    queuesView.RefreshButtonEnabled = true;
                    queuesView.TreeViewQueues.SelectNode("BankLinkUpload");
                    RefreshBankLinkUploadQueue();
                    break;

                // The four BankLink views share one loader. The cache is not cleared here, so
                // switching between them only changes the row filter and does not call the service
                // again.
                case (QueueTreeContextTypes.banklink_downloaded):
                case (QueueTreeContextTypes.banklink_all):
                case (QueueTreeContextTypes.banklink_online):
                case (QueueTreeContextTypes.banklink_returned):
                    queuesView.RefreshButtonEnabled = true;
                    RenderBankLinkFiles();
                    break;
            }
        }

        public void SelectAll()
        {
            // Selection is applied to the grid that belongs to the current context. In the none
            // context nothing happens.
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    queuesView.FileUploadGrid.SelectAll();
                    break;

                case (QueueTreeContextTypes.files):
                    queuesView.QueueFileGrid.SelectAll();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    queuesView.BankLinkUploadGrid.SelectAll();
                    break;

                case (QueueTreeContextTypes.banklink_all):
                case (QueueTreeContextTypes.banklink_downloaded):
                case (QueueTreeContextTypes.banklink_online):
                case (QueueTreeContextTypes.banklink_returned):
                    queuesView.BankLinkFileList.SelectAll();
                    break;
            }
        }

        public void SelectNone()
        {
            // Mirrors SelectAll: clears the selection of whichever grid the current context shows.
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    queuesView.FileUploadGrid.SelectNone();
                    break;

                case (QueueTreeContextTypes.files):
                    queuesView.QueueFileGrid.SelectNone();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    queuesView.BankLinkUploadGrid.SelectNone();
                    break;

                case (QueueTreeContextTypes.banklink_all):
                case (QueueTreeContextTypes.banklink_downloaded):
                case (QueueTreeContextTypes.banklink_online):
                case (QueueTreeContextTypes.banklink_returned):
                    queuesView.BankLinkFileList.SelectNone();
                    break;
            }
        }

        public void Refresh()
        {
            // Reloads the data behind the current context. The upload queues are read again from
            // disk and the client files from the service.
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    RefreshUploadQueue();
                    break;

                case (QueueTreeContextTypes.files):
                    RefreshFileQueue();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    RefreshBankLinkUploadQueue();
                    break;

                case (QueueTreeContextTypes.banklink_all):
                case (QueueTreeContextTypes.banklink_downloaded):
                case (QueueTreeContextTypes.banklink_online):
                case (QueueTreeContextTypes.banklink_returned):
                    // Clearing the cache makes RenderBankLinkFilesComplete fetch the BankLink list
                    // from the service again instead of only re-filtering the stored table.
                    bankLinkFilesDataTable = null;
                    RenderBankLinkFiles();
                    break;
            }
        }

        public void UploadSelected()
        {
            // Uploading only applies to the two local upload queues. In every other context this
            // does nothing.
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    UploadSelectedQueueFiles();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    UploadSelectedBanklinkQueueFiles();
                    break;
            }
        }

        public void UploadAll()
        {
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    UploadAllQueueFiles();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    UploadAllBanklinkQueueFiles();
                    break;
            }
        }

        public void DownloadSelected()
        {
            // Only the client files list can be downloaded from. FileWorker saves whatever rows
            // are selected in that grid.
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.files):
                    fileWorker.SaveSelectedFiles(queuesView.QueueFileGrid.SelectedRowData);
                    break;
            }
        }

        public void DownloadAll()
        {
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.files):
                    // SaveSelectedFiles works from the selection, so every row is selected first.
                    // The grid keeps that full selection afterwards.
                    queuesView.QueueFileGrid.SelectAll();
                    fileWorker.SaveSelectedFiles(queuesView.QueueFileGrid.SelectedRowData);
                    break;
            }
        }

        public void DeleteSelected()
        {
            // The upload-queue branches delete local queue files. The files branch goes through
            // FileWorker against the client file list.
            switch (queuesView.QueueTreeContext)
            {
                case (QueueTreeContextTypes.uploadfiles):
                    DeleteSelectedQueueFiles();
                    break;

                case (QueueTreeContextTypes.files):
                    DeleteSelectedFiles();
                    break;

                case (QueueTreeContextTypes.uploadbanklink):
                    DeleteSelectedBanklinkQueueFiles();
                    break;
            }
        }

        public void ShowFileProperties()
        {
            // Always uses the client files grid, whatever the current context. The selection
            // handler only enables the properties button when exactly one row is selected.
            fileWorker.ShowSelectedFileProperties(queuesView.QueueFileGrid.SelectedRowData);
        }

        public void MarkFilesAsRead()
        {
            // The list is reloaded only when FileWorker reports success, so a failed update leaves
            // the grid as it was.
            if (fileWorker.SetFileReadAdminStatus(queuesView.QueueFileGrid.SelectedRowData, true))
            {
                RefreshFileQueue();
            }
        }

        public void MarkFilesAsUnread()
        {
            // Passes false to clear the read status. The return value is not used here, and the
            // grid is not reloaded.
            fileWorker.SetFileReadAdminStatus(queuesView.QueueFileGrid.SelectedRowData, false);
        }

        public void SetSelectedBankLinkFileStatus(BankLinkFileStatuses status)
        {
            // A new BankLinkWorker is made for each call and given only the view. The BankLink
            // list and its cache are not refreshed here.
            GridSelectionData gridSelection = queuesView.BankLinkFileList.SelectedRowData;
            BankLinkWorker worker = new BankLinkWorker(queuesView);
            worker.SetSelectedBankLinkAreaFileStatus(gridSelection, status);
        }

        public void DownloadSelectedBankLinkFiles()
        {
            // Same pattern as the status change: the current BankLink list selection is handed to
            // a fresh worker.
            GridSelectionData gridSelection = queuesView.BankLinkFileList.SelectedRowData;
            BankLinkWorker worker = new BankLinkWorker(queuesView);
            worker.DownloadSelectedBankLinkAreaFiles(gridSelection);
        }

        /// <summary>
        /// Activates the upload queue tab.
        /// </summary>
        public void ShowUploadQueue(string notifyText)
        {
            // Switches to the Queues tab first and then picks which upload queue to show from the
            // notification text.
            queuesView.SetMainTab(MainPageTabs.Queues);

            // An exact, case-sensitive match. Any other text, including null, falls through to the
            // file upload queue.
            if (notifyText == "BankLink Transactions Uploaded")
            {
                SetQueueTreeContext(QueueTreeContextTypes.uploadbanklink);
                return;
            }

            SetQueueTreeContext(QueueTreeContextTypes.uploadfiles);
        }

        /// <summary>
        /// Uploads selected files in the file upload queue and clears them from the queue.
        /// </summary>
        private void UploadSelectedQueueFiles()
        {
            // Each selected row's xmlfile column holds the path of its queue entry. The
            // destination is the same files folder for every row.
            GridSelectionData gridSelection = queuesView.FileUploadGrid.SelectedRowData;
            // For example, a QueueLocation of D:\Queue gives D:\Queue\files as the destination.
            string destinationFile = string.Format("{0}\\files", Globals.RegistrySettings.QueueLocation);
            // An empty selection does nothing, so no progress form is opened.
            if (gridSelection.SelectedItems.Count > 0)
            {
                FileTransferWorker transferWorker = null;
                foreach (GridRowData gridData in gridSelection.SelectedItems)
                {
                    if (gridData.RowData != null)
                    {
                        string sourceFile = gridData.RowData["xmlfile"].ToString();
                        if (File.Exists(sourceFile))
                        {
                            // The transfer worker and progress form are made lazily, on the first
                            // row whose entry file still exists. If no selected entry exists on
                            // disk, no form appears and focus is never taken away.
                            if (transferWorker == null)
                            {
                                IFileTransferProgress progressForm = viewLoader.ShowFileTransferProgress();
                                transferWorker = new FileTransferWorker(queuesView, progressForm);
                                transferWorker.UploadCompleted += new EventHandler<UploadCompletedEventArgs>(HandleQueueFileUploadCompleted);
                                transferWorker.WorkCompleted += new EventHandler(HandleQueueFileTransferCompleted);
                                // Focus stays blocked until HandleQueueFileTransferCompleted turns
                                // it back on and closes the progress form.
                                queuesView.AllowFocus = false;
                            }
                            // Every existing file is queued on the same worker, so one progress
                            // form and one WorkCompleted event cover the whole batch.
                            transferWorker.UploadFile(new SyncObject(sourceFile, destinationFile, SyncObject.SyncObjectType.Upload));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Uploads all files and clears them from the queue.
        /// </summary>
        private void UploadAllQueueFiles()
        {
            // The upload works from the selection, so all rows are selected first and the
            // selected-rows path does the rest.
            queuesView.FileUploadGrid.SelectAll();
            UploadSelectedQueueFiles();
        }

        /// <summary>
        /// Deletes any selected files and zips on the web service.
        /// </summary>
        private void DeleteSelectedFiles()
        {
            // The client files list is reloaded only if FileWorker reports that the delete
            // succeeded.
            if (fileWorker.DeleteSelectedFiles(queuesView.QueueFileGrid.SelectedRowData))
            {
                RefreshFileQueue();
            }
        }

        /// <summary>
        /// Deletes any selected files in the upload queue.
        /// </summary>
        private void DeleteSelectedQueueFiles()
        {
            GridSelectionData gridSelection = queuesView.FileUploadGrid.SelectedRowData;
            if (gridSelection.SelectedItems.Count > 0)
            {
                // The loop runs over a fixed copy of the selection, not the live collection,
                // because each row deletion below changes the table the grid shows.
                GridRowData[] rows = new GridRowData[gridSelection.SelectedItems.Count];
                gridSelection.SelectedItems.CopyTo(rows, 0);
                foreach (GridRowData gridData in rows)
                {
                    if (gridData.RowData != null)
                    {
                        string sourceFile = gridData.RowData["xmlfile"].ToString();
                        // The files on disk are removed before the row is taken out of the grid
                        // table.
                        DeleteQueueFile(sourceFile);
                        // This marks the row deleted in the bound table so it leaves the grid at
                        // once, with no reload from disk.
                        gridData.RowData.Delete();
                    }
                }
            }
        }

        /// <summary>
        /// Uploads selected files in the banklink upload queue and clears them from the queue.
        /// </summary>
        private void UploadSelectedBanklinkQueueFiles()
        {
            // A selection that contains rows starts a background upload. An empty selection does
            // nothing.
            GridSelectionData gridSelection = queuesView.BankLinkUploadGrid.SelectedRowData;
            if (gridSelection.SelectedItems.Count > 0)
            {

                // Each file gets 100 progress units, so the range runs from 0 to count × 100. For
                // example, 3 files give a range of 0 to 300.
                queuesView.ShowBusy("Uploading BankLink Files", 0, gridSelection.SelectedItems.Count * 100);
                BackgroundWorker bgWorker = new BackgroundWorker();
                bgWorker.WorkerReportsProgress = true;
                bgWorker.WorkerSupportsCancellation = false;
                bgWorker.DoWork += new DoWorkEventHandler(UploadSelectedBankLinkFilesAsync);
                bgWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(UploadSelectedBankLinkFiles_RunWorkerCompleted);
                bgWorker.ProgressChanged += new ProgressChangedEventHandler(UploadSelectedBankLinkFiles_ProgressChanged);
                // The selection object itself is passed to the worker thread, which reads xmlfile
                // from each row.
                bgWorker.RunWorkerAsync(gridSelection);
            }
        }

        /// <summary>
        /// Uploads all files and clears them from the banklink queue.
        /// </summary>
        private void UploadAllBanklinkQueueFiles()
        {
            // Selects every row so that the selected-rows upload covers the whole BankLink queue.
            queuesView.BankLinkUploadGrid.SelectAll();
            UploadSelectedBanklinkQueueFiles();
        }


        /// <summary>
        /// Deletes any selected files in the banklink upload queue.
        /// </summary>
        private void DeleteSelectedBanklinkQueueFiles()
        {
            GridSelectionData gridSelection = queuesView.BankLinkUploadGrid.SelectedRowData;
            if (gridSelection.SelectedItems.Count > 0)
            {
                // As in DeleteSelectedQueueFiles, the loop works on a copy because the row
                // deletions change the table behind the selection.
                GridRowData[] rows = new GridRowData[gridSelection.SelectedItems.Count];
                gridSelection.SelectedItems.CopyTo(rows, 0);
                foreach (GridRowData gridData in rows)
                {
                    if (gridData.RowData != null)
                    {
                        string sourceFile = gridData.RowData["xmlfile"].ToString();
                        DeleteQueueFile(sourceFile);
                        gridData.RowData.Delete();
                    }
                }
            }
        }

        /// <summary>
        /// Removes one queue entry. It loads the entry XML, reads /xml/masterfilename, deletes that
        /// master file from the files folder, and then deletes the entry itself. If the node is
        /// missing, neither file is deleted. A load failure throws out to the caller's loop and
        /// stops it.
        /// </summary>
        private void DeleteQueueFile(string file)
        {
            string filesLocation = string.Format("{0}\\files", Globals.RegistrySettings.QueueLocation);

            XmlDocument xmlDoc = new XmlDocument();
            // With the resolver set to null, no external resources named by the document are
            // fetched while it loads.
            xmlDoc.XmlResolver = null;
            xmlDoc.Load(file);
            XmlElement filenameNode = (XmlElement)xmlDoc.SelectSingleNode("/xml/masterfilename");
            if (filenameNode != null)
            {
                // For example, a QueueLocation of D:\Queue and masterfilename a.pdf give
                // D:\Queue\files\a.pdf.
                string filePath = string.Format("{0}\\{1}", filesLocation, filenameNode.InnerText);
                File.Delete(filePath);
                File.Delete(file);
            }
        }

        /// <summary>
        /// Uploads the contents of the file queue to the available data grid.
        /// </summary>
        private void RefreshFileQueue()
        {
            // The grid is cleared before the service call so old rows are not shown while the new
            // list loads.
            queuesView.ShowBusy("Getting new files queue");
            queuesView.QueueFileGrid.GridDataSource = null;
            BackgroundWorker bgWorker = new BackgroundWorker();
            bgWorker.DoWork += new DoWorkEventHandler(RefreshFileQueueAsync);
            bgWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(RefreshFileQueueComplete);
            bgWorker.RunWorkerAsync();
        }

        /// <summary>
        /// Gte available files asynchronously.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        private void RefreshFileQueueAsync(object sender, DoWorkEventArgs e)
        {
            // Runs on the worker thread. The service result is copied into a List because
            // RefreshFileQueueComplete casts e.Result to List<WebSpaceFile>.
            List<WebSpaceFile> files = new List<WebSpaceFile>();
            files.AddRange(SCMServiceFactory.WebService.GetAllNewFiles(Globals.WSSettings));
            e.Result = files;
        }

        /// <summary>
        /// Upon completion of getting available files updates the available grid to contain the data.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        private void RefreshFileQueueComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            // An exception thrown in DoWork arrives here as e.Error. In that case the busy
            // indicator is hidden and the full exception text is shown.
            if (e.Error == null)
            {
                queuesView.QueueFileGrid.GridDataSource = (List<WebSpaceFile>)e.Result;
                queuesView.HideBusy();
                // Download All and the selection buttons depend only on whether any rows arrived.
                // The per-row buttons wait for the selection handler.
                bool dataExists = (queuesView.QueueFileGrid.RowCount > 0);
                queuesView.DownloadAllButtonEnabled = dataExists;
                queuesView.SelectAllButtonEnabled = dataExists;
                queuesView.SelectNoneButtonEnabled = dataExists;
            }
            else
            {
                queuesView.HideBusy();
                queuesView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
            }
        }

        /// <summary>
        /// Refreshes the upload queue grid with data from the local file queue.
        /// </summary>
        private void RefreshUploadQueue()
        {
            queuesView.ShowBusy("Getting file upload queue");
            // The grid is emptied before the background read so that rows from the last load are
            // not acted on while the new ones arrive.
            queuesView.FileUploadGrid.GridDataSource = null;
            BackgroundWorker bgWorker = new BackgroundWorker();
            bgWorker.DoWork += new DoWorkEventHandler(RefreshUploadQueueAsync);
            bgWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(RefreshUploadQueueComplete);
            bgWorker.RunWorkerAsync();
        }

        private void RefreshUploadQueueAsync(object sender, DoWorkEventArgs e)
        {
            // The table lives inside a DataSet because the transformed XML is read with
            // dataSet.ReadXml, which fills the tables that already exist. The columns are typed in
            // advance so the dates and size are stored as DateTime and long.
            DataSet dataSet = new DataSet();
            DataTable uploadFilesDataTable = dataSet.Tables.Add("xml");
            uploadFilesDataTable.Columns.Add("xmlfile", typeof(string));
            uploadFilesDataTable.Columns.Add("title", typeof(string));
            uploadFilesDataTable.Columns.Add("validstartdate", typeof(DateTime));
            uploadFilesDataTable.Columns.Add("validenddate", typeof(DateTime));
            uploadFilesDataTable.Columns.Add("webspaceid", typeof(string));
            uploadFilesDataTable.Columns.Add("clientname", typeof(string));
            uploadFilesDataTable.Columns.Add("category", typeof(string));
            uploadFilesDataTable.Columns.Add("categoryid", typeof(string));
            uploadFilesDataTable.Columns.Add("masterfilename", typeof(string));
            uploadFilesDataTable.Columns.Add("label", typeof(string));
            uploadFilesDataTable.Columns.Add("size", typeof(long));

            // One document is reused for every file and emptied with RemoveAll at the end of each
            // pass.
            XmlDataDocument xmlDoc = new XmlDataDocument();
            xmlDoc.XmlResolver = null;
            XslCompiledTransform xform = new XslCompiledTransform();
            XsltArgumentList xsltArgs = new XsltArgumentList();
            XSLTConversions xsltConversions = new XSLTConversions();
            DirectoryInfo dirInfo = new DirectoryInfo(string.Format("{0}\\queue", Globals.RegistrySettings.QueueLocation));
            // Only wx*.xml entries in the queue subfolder are listed. The BankLink refresh reads
            // the same folder with a different pattern.
            FileInfo[] files = dirInfo.GetFiles("wx*.xml");

            Assembly _assembly = Assembly.GetExecutingAssembly();
            XmlResolver r = null;
            XPathDocument xpathDoc = null;
            // The embedded stylesheet is read once and compiled before the loop, so every file
            // shares one compiled transform.
            using (Stream s = _assembly.GetManifestResourceStream("Obdeno.SCMClient.Data.Resources.QueueEntry.xslt"))
            {
                xpathDoc = new XPathDocument(s);
                s.Close();
            }

            // Registers the XSLTConversions object under this namespace URI so the stylesheet can
            // call its methods.
            xsltArgs.AddExtensionObject("urn:obdeno-xslt-tools", xsltConversions);
            // The transform is loaded with default settings and a null resolver, so the stylesheet
            // cannot pull in outside documents.
            xform.Load(xpathDoc,null,r);

            foreach (FileInfo file in files)
            {
                using (FileStream fs = new FileStream(file.FullName, FileMode.Open, FileAccess.Read, FileShare.Read))
                {
                    xmlDoc.Load(fs);
                    fs.Close();
                }
                using (MemoryStream ms = new MemoryStream())
                {
                    // The transform writes into a memory stream, which is rewound to position 0 so
                    // that ReadXml reads from the start. Each file adds its row or rows to the
                    // shared table.
                    xform.Transform(xmlDoc, xsltArgs, ms);
                    ms.Position = 0;
                    dataSet.ReadXml(ms);
                }

                // The newest row is taken to be the one this file just produced. It is stamped
                // with the entry's full path, which upload, delete and double-click read later.
                if (uploadFilesDataTable.Rows.Count > 0)
                {
                    uploadFilesDataTable.Rows[uploadFilesDataTable.Rows.Count - 1]["xmlfile"] = file.FullName;
                }

                xmlDoc.RemoveAll();
            }
            foreach (DataRow dr in uploadFilesDataTable.Rows)
            {
                // Both IDs are parsed with int.Parse. A non-numeric value throws, which ends the
                // whole refresh and shows up as e.Error in RefreshUploadQueueComplete.
                int webspaceid = int.Parse(dr["webspaceid"].ToString());
                int folderid = int.Parse(dr["categoryid"].ToString());
                string masterFileName = dr["masterfilename"].ToString();

                WebSpace ws = Globals.MyWebspaceCache.GetWebspaceByID(webspaceid);
                if (ws == null)
                {
                    // An ID missing from the cache is still shown rather than dropped. For
                    // example, webspaceid 42 displays as "*** Unknown ID 42 ***".
                    dr["clientname"] = "*** Unknown ID " + dr["webspaceid"].ToString() + " ***";
                }
                else
                {
                    dr["clientname"] = ws.Name;
                }

                // The folder is looked up within the entry's own webspace, so the same categoryid
                // can name different folders in different webspaces.
                WebSpaceFolder wsf = Globals.MyWebspaceCache.GetFolderByID(webspaceid, folderid);
                if (wsf != null)
                {
                    dr["category"] = wsf.Name;
                }
                else
                {
                    dr["category"] = "Unknown Category " + dr["categoryid"].ToString();
                }

                // The master file sits in the files folder under the name stored in the entry.
                string filePath = string.Format("{0}\\files\\{1}", Globals.RegistrySettings.QueueLocation, masterFileName);

                if (File.Exists(filePath))
                {
                    FileInfo fileInfo = new FileInfo(filePath);
                    // The label is the file extension including its dot, for example ".pdf" for
                    // report.pdf.
                    dr["label"] = fileInfo.Extension;
                    dr["size"] = fileInfo.Length;
                }
                else
                {
                    // When the master file is missing, the extension is still taken from the name,
                    // and the size shows as 0 instead of failing.
                    dr["label"] = Path.GetExtension(filePath);
                    dr["size"] = 0;
                }
            }

            // The sort is set on the table's default view, so the order comes from that view and
            // the rows themselves stay in load order.
            uploadFilesDataTable.DefaultView.Sort = "title asc";
            e.Result = uploadFilesDataTable;
        }

        private void RefreshUploadQueueComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                // On success the grid is bound to the table built on the worker thread, and the
                // busy indicator is hidden.
                queuesView.FileUploadGrid.GridDataSource = (DataTable)e.Result;
                queuesView.HideBusy();

                bool dataExists = (queuesView.FileUploadGrid.RowCount > 0);
                // Upload All and the selection buttons are enabled only when the queue has rows.
                queuesView.UploadAllButtonEnabled = dataExists;
                queuesView.SelectAllButtonEnabled = dataExists;
                queuesView.SelectNoneButtonEnabled = dataExists;
            }
            else
            {
                // On failure the full exception text is shown.
                queuesView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
            }
        }

        /// <summary>
        /// Refreshes the banklink upload queue grid with data from the local file queue.
        /// </summary>
        private void RefreshBankLinkUploadQueue()
        {
            queuesView.ShowBusy("Getting BankLink upload queue");
            // Cleared first so the grid shows nothing while the BankLink queue is rebuilt.
            queuesView.BankLinkUploadGrid.GridDataSource = null;
            BackgroundWorker bgWorker = new BackgroundWorker();
            bgWorker.DoWork += new DoWorkEventHandler(RefreshBankLinkUploadQueueAsync);
            bgWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(RefreshBankLinkUploadQueueComplete);
            bgWorker.RunWorkerAsync();
        }

        private void RefreshBankLinkUploadQueueAsync(object sender, DoWorkEventArgs e)
        {
            DataSet dataSet = new DataSet();
            // The same table layout as the file upload queue is used, with BankLink columns: dates
            // and transaction count are filled later from each master file, and clientname comes
            // from the webspace cache.
            DataTable uploadFilesDataTable = dataSet.Tables.Add("xml");
            uploadFilesDataTable.Columns.Add("xmlfile", typeof(string));
            uploadFilesDataTable.Columns.Add("masterfilename", typeof(string));
            uploadFilesDataTable.Columns.Add("title", typeof(string));
            uploadFilesDataTable.Columns.Add("accounts", typeof(string));
            uploadFilesDataTable.Columns.Add("managersname", typeof(string));
            uploadFilesDataTable.Columns.Add("managersemail", typeof(string));
            uploadFilesDataTable.Columns.Add("banklinkclientname", typeof(string));
            uploadFilesDataTable.Columns.Add("startdate", typeof(DateTime));
            uploadFilesDataTable.Columns.Add("enddate", typeof(DateTime));
            uploadFilesDataTable.Columns.Add("trancount", typeof(string));
            uploadFilesDataTable.Columns.Add("webspaceid", typeof(string));
            uploadFilesDataTable.Columns.Add("clientname", typeof(string));

            XmlDataDocument xmlDoc = new XmlDataDocument();
            xmlDoc.XmlResolver = null;
            XslCompiledTransform xform = new XslCompiledTransform();
            XsltArgumentList xsltArgs = new XsltArgumentList();
            XSLTConversions xsltConversions = new XSLTConversions();
            DirectoryInfo dirInfo = new DirectoryInfo(Globals.RegistrySettings.QueueLocation + "\\queue");
            // This pattern can also match file-queue entries whose names contain an underscore.
            // The ".bkx" check below removes any entry that is not a BankLink file.
            FileInfo[] files = dirInfo.GetFiles("*_*.xml");

            Assembly _assembly = Assembly.GetExecutingAssembly();
            XmlResolver r = null;
            XPathDocument xpathDoc = null;
            using (Stream s = _assembly.GetManifestResourceStream("Obdeno.SCMClient.Data.Resources.QueueEntry.xslt"))
            {
                xpathDoc = new XPathDocument(s);
                s.Close();
            }

            xsltArgs.AddExtensionObject("urn:obdeno-xslt-tools", xsltConversions);
            xform.Load(xpathDoc, null, r);

            foreach (FileInfo file in files)
            {
                // Each file is handled inside its own try. An IOException is reported and the loop
                // moves on, while any other exception ends the whole refresh.
                try
                { 
                    using (FileStream fs = new FileStream(file.FullName, FileMode.Open, FileAccess.Read, FileShare.Read))
                    {
                        xmlDoc.Load(fs);
                        fs.Close();
                    }
                    using (MemoryStream ms = new MemoryStream())
                    {
                        xform.Transform(xmlDoc, xsltArgs, ms);
                        ms.Position = 0;
                        dataSet.ReadXml(ms);
                    }

                    // As in the file queue, the last row is taken to be the one this file
                    // produced.
                    DataRow dr = uploadFilesDataTable.Rows[uploadFilesDataTable.Rows.Count - 1];

                    // The test is a case-sensitive substring search, so ".bkx" anywhere in the
                    // master file name keeps the row.
                    if (dr["masterfilename"].ToString().IndexOf(".bkx") >= 0)
                    {
                        dr["xmlfile"] = file.FullName;
                    }
                    else
                    {
                        // Rows for other file types are deleted so that only BankLink entries
                        // reach the grid.
                        dr.Delete();
                    }
                }
                catch (IOException ioException)
                {
                    // This runs on the worker thread and calls the view's plain ShowUserMessage,
                    // unlike the upload worker, which uses ShowUserMessageAsync.
                    queuesView.ShowUserMessage(TraceLevel.Error, string.Format("{0} could not be opened.{1}{2}", file.FullName, Environment.NewLine, ioException.Message));
                }

                // Empties the shared document before the next file, whether or not this one
                // loaded.
                xmlDoc.RemoveAll();
            }

            string filesLocation = Globals.RegistrySettings.QueueLocation + "\\files";

            // A second pass fills each remaining row from the webspace cache and from its master
            // .bkx file, which is read as a WDDX packet of named vars.
            foreach (DataRow dr in uploadFilesDataTable.Rows)
            {
                int webspaceid = int.Parse(dr["webspaceid"].ToString());

                Obdeno.SCMClient.Data.entities.WebSpace ws = Globals.MyWebspaceCache.GetWebspaceByID(webspaceid);
                if (ws == null)
                {
                    dr["clientname"] = "*** Unknown ID " + dr["webspaceid"].ToString() + " ***";
                }
                else
                {
                    dr["clientname"] = ws.Name;
                }

                string filePath = filesLocation + "\\" + dr["masterfilename"].ToString();

                XmlDocument bkxDoc = new XmlDocument();
                bkxDoc.XmlResolver = null;
                // The master file must exist and be well-formed XML. If it is not, Load throws and
                // the whole refresh fails through e.Error.
                bkxDoc.Load(filePath);

                // Each field is a string inside the struct var with a matching name attribute. For
                // example, var name='CLIENT NAME' gives the BankLink client name.
                XmlNode clientNameNode = bkxDoc.SelectSingleNode("/wddxPacket/data/struct/var[@name='CLIENT NAME']/string");
                if (clientNameNode != null)
                {
                    dr["banklinkclientname"] = clientNameNode.InnerText;
                }
                else
                {
                    dr["banklinkclientname"] = "*** Unknown Client ***";
                }

                XmlNode startdateNode = bkxDoc.SelectSingleNode("/wddxPacket/data/struct/var[@name='START DATE']/string");
                if (startdateNode != null)
                {
                    // The text is converted to the DateTime column type when it is assigned. A
                    // missing node leaves the cell as DBNull.
                    dr["startdate"] = startdateNode.InnerText;
                }

                XmlNode enddateNode = bkxDoc.SelectSingleNode("/wddxPacket/data/struct/var[@name='END DATE']/string");
                if (enddateNode != null)
                {
                    dr["enddate"] = enddateNode.InnerText;
                }

                XmlNode managersnameNode = bkxDoc.SelectSingleNode("/wddxPacket/data/struct/var[@name='ManagersName']/string");
                if (managersnameNode != null)
                {
                    dr["managersname"] = managersnameNode.InnerText;
                }

                XmlNode managersemailNode = bkxDoc.SelectSingleNode("/wddxPacket/data/struct/var[@name='ManagersEmail']/string");
                if (managersemailNode != null)
                {
                    dr["managersemail"] = managersemailNode.InnerText;
                }

                // The transaction count is read from the recordset's rowCount attribute, not by
                // counting rows.
                XmlNode transactionsNode = bkxDoc.SelectSingleNode("/wddxPacket/data/struct/var[@name='Transactions']/recordset");
                if (transactionsNode != null)
                {
                    dr["trancount"] = transactionsNode.Attributes["rowCount"].Value;
                }

            }

            e.Result = uploadFilesDataTable;
        }

        private void RefreshBankLinkUploadQueueComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                // On success the grid is bound to the rebuilt table, and buttons follow the row
                // count as in the file queue.
                queuesView.BankLinkUploadGrid.GridDataSource = (DataTable)e.Result;
                queuesView.HideBusy();

                bool dataExists = (queuesView.BankLinkUploadGrid.RowCount > 0);
                queuesView.UploadAllButtonEnabled = dataExists;
                queuesView.SelectAllButtonEnabled = dataExists;
                queuesView.SelectNoneButtonEnabled = dataExists;
            }
            else
            {
                queuesView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
            }
        }

        /// <summary>
        /// Upload the selected banklink files asynchronously.
        /// </summary>
        private void UploadSelectedBankLinkFilesAsync(object sender, DoWorkEventArgs e)
        {
            // Runs on the worker thread. Progress values are absolute positions in the 0 to count
            // × 100 range. For the second file (fileCount = 1), the steps are 110, 120, … 190 and
            // then 200 once the file is done.
            GridSelectionData gridSelection = (GridSelectionData)e.Argument;
            if (gridSelection.SelectedItems.Count > 0)
            {
                int fileCount = 0;
                BackgroundWorker bgWorker = sender as BackgroundWorker;

                foreach (GridRowData gridData in gridSelection.SelectedItems)
                {
                    // Rows with no data are skipped entirely. They neither count toward fileCount
                    // nor advance the progress.
                    if (gridData.RowData != null)
                    {
                        string sourceFile = gridData.RowData["xmlfile"].ToString();
                        bgWorker.ReportProgress((fileCount * 100) + 10);

                        //Get master file name and location from the source file.
                        XmlDocument xmlDoc = new XmlDocument();
                        xmlDoc.XmlResolver = null;
                        xmlDoc.Load(sourceFile);
                        bgWorker.ReportProgress((fileCount * 100) + 20);

                        // An entry without masterfilename is not uploaded, but it is still counted
                        // and its progress block is completed below.
                        XmlElement masterfileNode = (XmlElement)xmlDoc.SelectSingleNode("/xml/masterfilename");
                        if (masterfileNode != null)
                        {
                            // Only ApplicationException is caught and reported.
                            // ShowUserMessageAsync is used because this runs off the UI thread.
                            // Any other exception ends the whole upload, and the completion
                            // handler still hides the busy indicator and reloads the queue.
                            try
                            {
                                string sourcePath = Globals.RegistrySettings.QueueLocation + "\\files";
                                string masterFile = sourcePath + "\\" + masterfileNode.InnerText;

                                //Get the webspace id from the file xml file.
                                XmlDocument bkxDoc = new XmlDocument();
                                bkxDoc.XmlResolver = null;
                                bkxDoc.Load(masterFile);

                                //Set up common data elements.
                                CodeItInfo codeitInfo = new CodeItInfo();
                                codeitInfo.ClientName = SCMClientUtilities.GetWddxString(bkxDoc, "CLIENT NAME");
                                codeitInfo.StartDate = SCMClientUtilities.GetWddxString(bkxDoc, "START DATE");
                                codeitInfo.EndDate = SCMClientUtilities.GetWddxString(bkxDoc, "END DATE");
                                codeitInfo.ManagersName = SCMClientUtilities.GetWddxString(bkxDoc, "ManagersName");
                                codeitInfo.ManagersEmail = SCMClientUtilities.GetWddxString(bkxDoc, "ManagersEmail");
                                codeitInfo.Exported = SCMClientUtilities.GetWddxString(bkxDoc, "EXPORTED");
                                codeitInfo.GstStartDate1 = SCMClientUtilities.GetWddxString(bkxDoc, "GST START DATE 1");
                                codeitInfo.GstStartDate2 = SCMClientUtilities.GetWddxString(bkxDoc, "GST START DATE 2");
                                codeitInfo.GstStartDate3 = SCMClientUtilities.GetWddxString(bkxDoc, "GST START DATE 3");
                                codeitInfo.GstStartDate4 = SCMClientUtilities.GetWddxString(bkxDoc, "GST START DATE 4");
                                codeitInfo.GstStartDate5 = SCMClientUtilities.GetWddxString(bkxDoc, "GST START DATE 5");
                                codeitInfo.AccountColumnVisible = SCMClientUtilities.GetWddxString(bkxDoc, "ACCOUNT COLUMN VISIBLE");
                                codeitInfo.QuantityColumnVisible = SCMClientUtilities.GetWddxString(bkxDoc, "QUANTITY COLUMN VISIBLE");
                                codeitInfo.PayeeColumnVisible = SCMClientUtilities.GetWddxString(bkxDoc, "PAYEE COLUMN VISIBLE");
                                codeitInfo.GstColumnVisible = SCMClientUtilities.GetWddxString(bkxDoc, "GST COLUMN VISIBLE");
                                codeitInfo.TaxInvoiceColumnVisible = SCMClientUtilities.GetWddxString(bkxDoc, "TAX INVOICE COLUMN VISIBLE");
                                codeitInfo.ClientCode = SCMClientUtilities.GetWddxString(bkxDoc, "CLIENT CODE");
                                codeitInfo.Country = SCMClientUtilities.GetWddxString(bkxDoc, "COUNTRY");
                                codeitInfo.AllowUpiEntry = SCMClientUtilities.GetWddxString(bkxDoc, "ALLOW UPI ENTRY");
                                codeitInfo.FileSequence = SCMClientUtilities.GetWddxString(bkxDoc, "FILE SEQUENCE");
                                // The webspace ID comes from the queue entry XML, not from the
                                // .bkx file, and is parsed as an int.
                                codeitInfo.WebSpaceID = int.Parse(xmlDoc.SelectSingleNode("/xml/webspaceid").InnerText);
                                // The file name is sent without its extension. For example,
                                // abc123.bkx becomes abc123.
                                codeitInfo.Bkx = Path.GetFileNameWithoutExtension(masterFile);
                                bgWorker.ReportProgress((fileCount * 100) + 30);

                                //Setup GST Classes.
                                DataSet bankLinkData = new DataSet();
                                DataTable gstClassesTable = bankLinkData.Tables.Add("GST_Classes");
                                gstClassesTable.Columns.Add("GST_CLASS", typeof(int));
                                gstClassesTable.Columns.Add("GST_CLASS_NAME", typeof(string));
                                gstClassesTable.Columns.Add("RATE1", typeof(decimal));
                                gstClassesTable.Columns.Add("RATE2", typeof(decimal));
                                gstClassesTable.Columns.Add("RATE3", typeof(decimal));
                                gstClassesTable.Columns.Add("RATE4", typeof(decimal));
                                gstClassesTable.Columns.Add("RATE5", typeof(decimal));
                                SCMClientUtilities.GetWddxTable(bkxDoc, gstClassesTable, "GST Classes");
                                bgWorker.ReportProgress((fileCount * 100) + 40);

                                //Setup Chart of Accounts.
                                DataTable ChartOfAccounts = bankLinkData.Tables.Add("Chart_of_Accounts");
                                ChartOfAccounts.Columns.Add("CHART_CODE", typeof(string));
                                ChartOfAccounts.Columns.Add("DESCRIPTION", typeof(string));
                                ChartOfAccounts.Columns.Add("GST_CLASS", typeof(int));
                                ChartOfAccounts.Columns.Add("POSTING", typeof(string));
                                SCMClientUtilities.GetWddxTable(bkxDoc, ChartOfAccounts, "Chart of Accounts");
   
                                //Setup Payee List.
                                DataTable payeeList = bankLinkData.Tables.Add("Payee_List");
                                payeeList.Columns.Add("PAYEE_NUMBER", typeof(int));
                                payeeList.Columns.Add("PAYEE_NAME", typeof(string));
                                SCMClientUtilities.GetWddxTable(bkxDoc, payeeList, "Payee List");
                                bgWorker.ReportProgress((fileCount * 100) + 50);

                                //Setup payee coding details.
                                DataTable payeeCodingDetails = bankLinkData.Tables.Add("Payee_Coding_Details");
                                payeeCodingDetails.Columns.Add("PAYEE_NUMBER", typeof(int));
                                payeeCodingDetails.Columns.Add("LINE_NUMBER", typeof(int));
                                payeeCodingDetails.Columns.Add("ACCOUNT_CODE", typeof(string));
                                payeeCodingDetails.Columns.Add("PERCENTAGE_OR_AMOUNT", typeof(decimal));
                                payeeCodingDetails.Columns.Add("GST_CLASS", typeof(int));
                                payeeCodingDetails.Columns.Add("GST_AMOUNT", typeof(decimal));
                                payeeCodingDetails.Columns.Add("GST_HAS_BEEN_EDITED", typeof(string));
                                payeeCodingDetails.Columns.Add("GL_NARRATION", typeof(string));
                                payeeCodingDetails.Columns.Add("LINE_TYPE", typeof(string));
                                SCMClientUtilities.GetWddxTable(bkxDoc, payeeCodingDetails, "Payee Coding Details");
                                bgWorker.ReportProgress((fileCount * 100) + 60);

                                //Set up Bank Account List.
                                DataTable bankAccountList = bankLinkData.Tables.Add("Bank_Account_List");
                                bankAccountList.Columns.Add("ACCOUNT_UID", typeof(int));
                                bankAccountList.Columns.Add("ACCOUNT_NUMBER", typeof(string));
                                bankAccountList.Columns.Add("ACCOUNT_NAME", typeof(string));
                                SCMClientUtilities.GetWddxTable(bkxDoc, bankAccountList, "Bank Account List");
                                bgWorker.ReportProgress((fileCount * 100) + 70);

                                //Setup transactions.
                                DataTable transactions = bankLinkData.Tables.Add("Transactions");
                                transactions.Columns.Add("ACCOUNT_UID", typeof(int));
                                transactions.Columns.Add("TRANSACTION_UID", typeof(int));
                                transactions.Columns.Add("DATE_EFFECTIVE", typeof(string));
                                transactions.Columns.Add("DATE_PRESENTED", typeof(string));
                                transactions.Columns.Add("AMOUNT", typeof(decimal));
                                transactions.Columns.Add("GST_CLASS", typeof(int));
                                transactions.Columns.Add("GST_AMOUNT", typeof(decimal));
                                transactions.Columns.Add("HAS_BEEN_EDITED", typeof(string));
                                transactions.Columns.Add("QUANTITY", typeof(int));
                                transactions.Columns.Add("CHEQUE_NUMBER", typeof(int));
                                transactions.Columns.Add("REFERENCE", typeof(string));
                                transactions.Columns.Add("PAYEE_NUMBER", typeof(int));
                                transactions.Columns.Add("GST_HAS_BEEN_EDITED", typeof(string));
                                transactions.Columns.Add("NARRATION", typeof(string));
                                transactions.Columns.Add("NOTES", typeof(string));
                                transactions.Columns.Add("TAX_INVOICE_AVAILABLE", typeof(string));
                                transactions.Columns.Add("CODE_LOCKED", typeof(string));
                                transactions.Columns.Add("DISPLAY_CODE", typeof(string));
                                SCMClientUtilities.GetWddxTable(bkxDoc, transactions, "Transactions");
                                bgWorker.ReportProgress((fileCount * 100) + 80);

                                //Setup transaction details.
                                DataTable transactionDetail = bankLinkData.Tables.Add("Transaction_Detail");
                                transactionDetail.Columns.Add("ACCOUNT_UID", typeof(int));
                                transactionDetail.Columns.Add("TRANSACTION_UID", typeof(int));
                                transactionDetail.Columns.Add("SEQUENCE_NUMBER", typeof(int));
                                transactionDetail.Columns.Add("CHART_CODE", typeof(string));
                                transactionDetail.Columns.Add("AMOUNT", typeof(decimal));
                                transactionDetail.Columns.Add("GST_CLASS", typeof(int));
                                transactionDetail.Columns.Add("GST_AMOUNT", typeof(decimal));
                                transactionDetail.Columns.Add("HAS_BEEN_EDITED", typeof(string));
                                transactionDetail.Columns.Add("QUANTITY", typeof(int));
                                transactionDetail.Columns.Add("PAYEE_NUMBER", typeof(int));
                                transactionDetail.Columns.Add("GST_HAS_BEEN_EDITED", typeof(string));
                                transactionDetail.Columns.Add("NARRATION", typeof(string));
                                transactionDetail.Columns.Add("NOTES", typeof(string));
                                transactionDetail.Columns.Add("TAX_INVOICE_AVAILABLE", typeof(string));
                                SCMClientUtilities.GetWddxTable(bkxDoc, transactionDetail, "Transaction Detail");
                                bgWorker.ReportProgress((fileCount * 100) + 90);

                                // Files are removed only after the service reports success. On
                                // false, both files stay, so the entry is still in the queue after
                                // the reload.
                                if (SCMServiceFactory.WebService.UploadCodeIT(Globals.WSSettings, codeitInfo, bankLinkData))
                                {
                                    // The master file is deleted on its own worker, which retries.
                                    // The entry XML is deleted right away on this thread.
                                    BackgroundWorker deleteFileBgWorker = new BackgroundWorker();
                                    deleteFileBgWorker.DoWork += new DoWorkEventHandler(DeleteFileBgWorker_DoWork);
                                    deleteFileBgWorker.RunWorkerAsync(masterFile);

                                    File.Delete(sourceFile);
                                }
                            }
                            catch (ApplicationException aex)
                            {
                                queuesView.ShowUserMessageAsync(TraceLevel.Error, aex.Message);
                            }
                        }
                        // Completes this file's block. The entry path goes along as user state,
                        // but the progress handler does not use it.
                        fileCount++;
                        bgWorker.ReportProgress(fileCount * 100, sourceFile);
                    }
                }
            }
        }

        /// <summary>
        /// Delete the specified file asynchronously.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        private void DeleteFileBgWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // Makes up to 20 attempts, with a 200 ms pause after each failure, for about 4 seconds
            // in all. Setting i to 20 ends the loop after a success. Any exception causes a retry,
            // and a file that still cannot be deleted after the last attempt is left in place with
            // no report.
            for (int i = 0; i < 20; i++)
            {
                try
                {
                    File.Delete((string)e.Argument);
                    i = 20;
                }
                catch
                {
                    System.Threading.Thread.Sleep(200);
                    continue;
                }
            }
        }

        /// <summary>
        /// Cleanup after completion of work.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        private void UploadSelectedBankLinkFiles_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Runs once the whole batch ends, whether it finished or failed. Reloading drops the
            // entries whose files were deleted after a successful upload.
            queuesView.HideBusy();
            RefreshBankLinkUploadQueue();
        }

        /// <summary>
        /// Update progress display every time progress changes.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        private void UploadSelectedBankLinkFiles_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // The percentage is really the absolute position in the 0 to count × 100 range set
            // when the upload started.
            queuesView.ShowBusy("Uploading BankLink Files.", e.ProgressPercentage, 0);
        }

        private void HandleQueueFileUploadCompleted(object sender, UploadCompletedEventArgs e)
        {

        }

        private void HandleQueueFileTransferCompleted(object sender, EventArgs e)
        {
            // Undoes the setup done when the first file was queued, then reloads the queue so that
            // entries the transfer removed disappear.
            queuesView.AllowFocus = true;
            viewLoader.CloseFileTransferProgress();
            RefreshUploadQueue();
        }

        private void HandleUploadGridSelectionChanged(object sender, GridSelectionData e)
        {
            // Upload Selected and Delete Selected are enabled whenever at least one row is
            // selected in either upload grid.
            if (e.SelectedItems.Count == 0)
            {
                queuesView.UploadSelectedButtonEnabled = false;
                queuesView.DeleteSelectedButtonEnabled = false;
            }
            else
            {
                queuesView.UploadSelectedButtonEnabled = true;
                queuesView.DeleteSelectedButtonEnabled = true;
            }
        }

        /// <summary>
        /// Allow upload of a selected file in the queue by double clicking on the file.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void HandleFileUploadGridDoubleClick(object sender, EventArgs e)
        {
            // Despite the summary, this opens the entry's file in its associated application
            // rather than uploading it. It only acts when exactly one row with data is selected.
            GridSelectionData selectedData = queuesView.FileUploadGrid.SelectedRowData;
            if (selectedData.SelectedItems.Count == 1 && selectedData.SelectedItems[0].RowData != null)
            {
                string sourceFile = selectedData.SelectedItems[0].RowData["xmlfile"].ToString();
                string destinationFile = string.Format("{0}\\files", Globals.RegistrySettings.QueueLocation);

                // Execute the file using Windows...
                SyncObject so = new SyncObject(sourceFile, destinationFile, SyncObject.SyncObjectType.Upload);
                if (!SCMClientUtilities.ExecuteFile(so.FilePath))
                {
                    queuesView.ShowUserMessage(TraceLevel.Warning, string.Format("Failed to open file \"{0}\"", so.FilePath));
                }
            }
        }

        /// <summary>
        /// Renders webspace banklink files in the page BankLinkFileList grid.
        /// </summary>
        private void RenderBankLinkFiles()
        {
            queuesView.ShowBusy("Getting BankLink file list.");   
            // Cleared first so the grid stays empty until the filtered list is ready.
            queuesView.BankLinkFileList.GridDataSource = null;
            BackgroundWorker bgWorker = new BackgroundWorker();
            bgWorker.DoWork += new DoWorkEventHandler(RenderBankLinkFilesAsync);
            bgWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(RenderBankLinkFilesComplete);
            // The context is passed as the worker argument so that the filter is chosen for the
            // view that started this load.
            bgWorker.RunWorkerAsync(queuesView.QueueTreeContext);
        }

        private void RenderBankLinkFilesAsync(object sender, DoWorkEventArgs e)
        {
            // This only chooses the RowFilter expression. The service call and the binding happen
            // in the completion handler.
            QueueTreeContextTypes queueTreeContext = (QueueTreeContextTypes)e.Argument;

            switch (queueTreeContext)
            {
                case (QueueTreeContextTypes.banklink_all):
                // The All view and any unknown context get an empty filter, which shows every row.
                default:
                    e.Result = string.Empty;
                    break;

                case (QueueTreeContextTypes.banklink_online):
                    // The status numbers used for each view: online filters on 0, returned on 1,
                    // and downloaded on 3.
                    e.Result = "status = 0";
                    break;

                case (QueueTreeContextTypes.banklink_returned):
                    e.Result = "status = 1";
                    break;

                case (QueueTreeContextTypes.banklink_downloaded):
                    e.Result = "status = 3";
                    break;
            }
        }

        private void RenderBankLinkFilesComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                // The list is fetched only when nothing is cached, which happens on first use or
                // after Refresh. Only the first table of the returned DataSet is used.
                if (bankLinkFilesDataTable == null)
                {
                    DataSet ds = SCMServiceFactory.WebService.GetBanklinkFiles(Globals.WSSettings);
                    bankLinkFilesDataTable = ds.Tables[0];
                }
                // The filter is set on the shared DefaultView, so changing views reuses the same
                // rows and view.
                bankLinkFilesDataTable.DefaultView.RowFilter = e.Result.ToString();

                queuesView.BankLinkFileList.GridDataSource = bankLinkFilesDataTable.DefaultView;

                // The selection buttons follow the filtered row count. For example, a view whose
                // status has no rows leaves them disabled.
                bool dataExists = (queuesView.BankLinkFileList.RowCount > 0);
                queuesView.SelectAllButtonEnabled = dataExists;
                queuesView.SelectNoneButtonEnabled = dataExists;

                queuesView.HideBusy();
            }
            else
            {
                // On failure the full exception text is shown.
                queuesView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
            }
        }

        private void HandleFileGridSelectionChanged(object sender, GridSelectionData e)
        {
            // With no selection, every per-row action on the client files grid is turned off.
            if (e.SelectedItems.Count == 0)
            {
                queuesView.DownloadSelectedButtonEnabled = false;
                queuesView.DeleteSelectedButtonEnabled = false;
                queuesView.QueueFilePropertiesButtonEnabled = false;
                queuesView.QueueFileMarkAsReadButtonEnabled = false;
            }
            else
            {
                // Download, delete and mark-as-read work on any number of rows. Properties is
                // enabled only when exactly one row is selected, so selecting 2 rows turns it off.
                if (e.SelectedItems.Count == 1)
                {
                    queuesView.DownloadSelectedButtonEnabled = true;
                    queuesView.DeleteSelectedButtonEnabled = true;
                    queuesView.QueueFilePropertiesButtonEnabled = true;
                    queuesView.QueueFileMarkAsReadButtonEnabled = true;
                }
                else
                {
                    queuesView.DownloadSelectedButtonEnabled = true;
                    queuesView.DeleteSelectedButtonEnabled = true;
                    queuesView.QueueFilePropertiesButtonEnabled = false;
                    queuesView.QueueFileMarkAsReadButtonEnabled = true;
                }
            }
        }

        private void HandleFileGridDoubleClick(object sender, EventArgs e)
        {
                // FileWorker decides which row to open from the current selection of the client
                // files grid.
                fileWorker.OpenActiveFile(queuesView.QueueFileGrid.SelectedRowData);
        }

        private void HandleBankLinkFileGridSelectionChanged(object sender, GridSelectionData e)
        {
            // The BankLink action buttons depend on the selection and, for the status buttons, on
            // which view is showing.
            if (e.SelectedItems.Count == 0)
            {
                queuesView.BankLinkDownloadButtonEnabled = false;
                queuesView.BankLinkDeleteButtonEnabled = false;
                queuesView.BankLinkTakeOfflineButtonEnabled = false;
                queuesView.BankLinkEnableOnlineButtonEnabled = false;
            }
            else
            {
                queuesView.BankLinkDownloadButtonEnabled = true;
                queuesView.BankLinkDeleteButtonEnabled = true;

                QueueTreeContextTypes queueTreeContext = queuesView.QueueTreeContext;
                // Take Offline is turned off only in the Returned view, and Enable Online only in
                // the Online view. Both are on in the All and Downloaded views.
                queuesView.BankLinkTakeOfflineButtonEnabled = (queueTreeContext == QueueTreeContextTypes.banklink_returned) ? false : true;
                queuesView.BankLinkEnableOnlineButtonEnabled = (queueTreeContext == QueueTreeContextTypes.banklink_online) ? false : true;
            }
        }

        private void InitialiseQueues()
        {
            // The tree is cleared so that calling this again does not add duplicate nodes.
            queuesView.TreeViewQueues.ClearNodes();

            // Root nodes use an empty parent key and the none context, so selecting one loads
            // nothing. Each child names its parent's key, so parents must be added first.
            queuesView.TreeViewQueues.AddNode(string.Empty, "Files", "Files", QueueTreeContextTypes.none, TreeIcons.File);
            queuesView.TreeViewQueues.ExpandNode("Files");

            queuesView.TreeViewQueues.AddNode("Files", "FilesList", "Files From Clients", QueueTreeContextTypes.files, TreeIcons.FolderNew);
            // The node keys here must match the keys passed to SelectNode elsewhere, such as
            // FileUploadQueue and BankLinkUpload.
            queuesView.TreeViewQueues.AddNode("Files", "FileUploadQueue", "Upload Queue", QueueTreeContextTypes.uploadfiles, TreeIcons.FileQueue);

            queuesView.TreeViewQueues.AddNode(string.Empty, "BankLink", "BankLink", QueueTreeContextTypes.none, TreeIcons.Banklink);
            queuesView.TreeViewQueues.ExpandNode("BankLink");
            queuesView.TreeViewQueues.AddNode("BankLink", "BankLinkAll", "All", QueueTreeContextTypes.banklink_all, TreeIcons.CodeIT_all);
            queuesView.TreeViewQueues.AddNode("BankLink", "BankLinkDownloaded", "Downloaded", QueueTreeContextTypes.banklink_downloaded, TreeIcons.CodeIT_downloaded);
            queuesView.TreeViewQueues.AddNode("BankLink", "BankLinkOnline", "Online", QueueTreeContextTypes.banklink_online, TreeIcons.CodeIT_online);
            queuesView.TreeViewQueues.AddNode("BankLink", "BankLinkReturned", "Returned", QueueTreeContextTypes.banklink_returned, TreeIcons.CodeIT_returned);
            queuesView.TreeViewQueues.AddNode("BankLink", "BankLinkUpload", "Upload", QueueTreeContextTypes.uploadbanklink, TreeIcons.CodeITQueue);

            // The client files list is the node selected at startup.
            queuesView.TreeViewQueues.SelectNode("FilesList");

            List<SCMGridColumn> queueFileGridcols = new List<SCMGridColumn>();
            // The third argument names the data field each column binds to. These must match the
            // WebSpaceFile members for this grid.
            queueFileGridcols.Add(new SCMGridColumn("Name", "queueFileGridCol1", "Title", true, 268));
            queueFileGridcols.Add(new SCMGridColumn("Location", "queueFileGridCol2", "FolderPath", true, 265));
            queueFileGridcols.Add(new SCMGridColumn("Date Modified", "queueFileGridCol3", "DateCreated", true, 181));
            queueFileGridcols.Add(new SCMGridColumn("Size", "queueFileGridCol4", "Size", true, 95));
            queuesView.QueueFileGrid.InitialiseColumns(queueFileGridcols);

            List<SCMGridColumn> banklinkFilesGridcols = new List<SCMGridColumn>();
            // These bound names must match the columns of the table GetBanklinkFiles returns, and
            // Status uses StatusText, not the numeric status that the filters use.
            banklinkFilesGridcols.Add(new SCMGridColumn("Secure Area", "codeITGridCol1", "web_space_name", true, 106));
            banklinkFilesGridcols.Add(new SCMGridColumn("BankLink Client", "codeITGridCol2", "BankLinkClient", true, 107));
            banklinkFilesGridcols.Add(new SCMGridColumn("File Name", "codeITGridCol3", "Filename", true, 106));
            banklinkFilesGridcols.Add(new SCMGridColumn("From", "codeITGridCol4", "StartDate", true, 67));
            banklinkFilesGridcols.Add(new SCMGridColumn("To", "codeITGridCol5", "EndDate", true, 67));
            banklinkFilesGridcols.Add(new SCMGridColumn("Trans", "codeITGridCol6", "TranCount", true, 48));
            banklinkFilesGridcols.Add(new SCMGridColumn("Uncoded", "codeITGridCol7", "Uncoded", true, 65));
            banklinkFilesGridcols.Add(new SCMGridColumn("Manager", "codeITGridCol8", "ManagersName", true, 71));
            banklinkFilesGridcols.Add(new SCMGridColumn("Email", "codeITGridCol9", "ManagersEmail", true, 106));
            banklinkFilesGridcols.Add(new SCMGridColumn("Status", "codeITGridCol10", "StatusText", true, 67));
            queuesView.BankLinkFileList.InitialiseColumns(banklinkFilesGridcols);

            List<SCMGridColumn> banklinkUploadGridcols = new List<SCMGridColumn>();
            // These bound names must match the columns built in RefreshBankLinkUploadQueueAsync.
            // Renaming either side leaves the column empty.
            banklinkUploadGridcols.Add(new SCMGridColumn("Manager", "banklinkUploadGridCol1", "managersname", true, 129));
            banklinkUploadGridcols.Add(new SCMGridColumn("Email", "banklinkUploadGridCol2", "managersemail", true, 131));
            banklinkUploadGridcols.Add(new SCMGridColumn("Secure Area", "banklinkUploadGridCol3", "clientname", true, 140));
            banklinkUploadGridcols.Add(new SCMGridColumn("BankLink Client", "banklinkUploadGridCol4", "banklinkclientname", true, 140));
            banklinkUploadGridcols.Add(new SCMGridColumn("From", "banklinkUploadGridCol5", "startdate", true, 66));
            banklinkUploadGridcols.Add(new SCMGridColumn("To", "banklinkUploadGridCol6", "enddate", true, 61));
            banklinkUploadGridcols.Add(new SCMGridColumn("Trans", "banklinkUploadGridCol7", "trancount", true, 44));
            banklinkUploadGridcols.Add(new SCMGridColumn("File Name", "banklinkUploadGridCol8", "masterfilename", true, 98));
            queuesView.BankLinkUploadGrid.InitialiseColumns(banklinkUploadGridcols);

            List<SCMGridColumn> fileUploadGridcols = new List<SCMGridColumn>();
            // These bound names must match the columns built in RefreshUploadQueueAsync, where
            // title is also the sort key.
            fileUploadGridcols.Add(new SCMGridColumn("Title", "fileUploadGridCol1", "title", true, 159));
            fileUploadGridcols.Add(new SCMGridColumn("Enable From", "fileUploadGridCol2", "validstartdate", true, 106));
            fileUploadGridcols.Add(new SCMGridColumn("Enable To", "fileUploadGridCol3", "validenddate", true, 99));
            fileUploadGridcols.Add(new SCMGridColumn("Secure Area", "fileUploadGridCol4", "clientname", true, 167));
            fileUploadGridcols.Add(new SCMGridColumn("Category", "fileUploadGridCol5", "category", true, 179));
            fileUploadGridcols.Add(new SCMGridColumn("Size", "fileUploadGridCol6", "size", true, 95));
            queuesView.FileUploadGrid.InitialiseColumns(fileUploadGridcols);
        }
    }
}
