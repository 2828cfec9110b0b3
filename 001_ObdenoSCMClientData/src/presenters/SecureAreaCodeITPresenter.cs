/*
 * Shows the BankLink files of the selected secure area in a grid and enables the file actions when
 * rows are selected. The constructor subscribes to grid selection changes and defines the grid
 * columns. RefreshCodeITGrid loads the list for the view's selected area on a background worker,
 * first clearing the grid and showing a busy indicator. Status changes and downloads hand the
 * current grid selection to a new BankLinkWorker built on the same view.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    public class SecureAreaCodeITPresenter
    {
        private ISecureAreasView secureAreasView;
        private IViewLoader viewLoader;

        /// <summary>
        /// Clearing the data source first keeps rows from a previously loaded area off screen while
        /// the new list loads. The busy indicator stays up until the completed handler runs.
        /// </summary>
        private void GetCodeITFileList(int secureAreaId)
        {
            this.secureAreasView.ShowBusy("Getting BankLink file list");

            //clear the current list content
            this.secureAreasView.CodeITFileList.GridDataSource = null;
            //fire off asynch process
            var worker = new BackgroundWorker();
            worker.DoWork += new DoWorkEventHandler(this.GetCodeITFileListAsync);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.GetCodeITFileListComplete);
            // The area ID travels as the worker argument, so the background method reads no view
            // state.
            worker.RunWorkerAsync(secureAreaId);
        }

        /// <summary>
        /// Only the first table of the returned DataSet is used. If the service call or that table
        /// lookup throws, the error arrives in GetCodeITFileListComplete as e.Error.
        /// </summary>
        private void GetCodeITFileListAsync(object sender, DoWorkEventArgs e)
        {
            int secureAreaId = (int)e.Argument;
            //call the webservice
            DataSet secureAreasDataSet = SCMServiceFactory.WebService.GetWebSpaceBanklinkFiles(Globals.WSSettings, secureAreaId);
            //extract the particular table from the dataset
            DataTable table = secureAreasDataSet.Tables[0];
            //pass the data table out as the result of the asynch call
            e.Result = table;
        }

        private void GetCodeITFileListComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            // Both the success and the error path hide the busy indicator.
            if (e.Error == null)
            {
                //pass result to view
                this.secureAreasView.CodeITFileList.GridDataSource = e.Result as DataTable;
                this.secureAreasView.HideBusy();
            }
            else
            {
                this.secureAreasView.HideBusy();
                //tell the view to display an error
                this.secureAreasView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
            }
        }

        /// <summary>
        /// Only the columns and the selection handler are set up here; the grid stays empty until
        /// RefreshCodeITGrid is called.
        /// </summary>
        public SecureAreaCodeITPresenter(ISecureAreasView view, IViewLoader viewLoader)
        {
            this.secureAreasView = view;
            this.viewLoader = viewLoader;

            //wire up the selection changed event for codeit file grid
            this.secureAreasView.CodeITFileList.SelectionChanged += new EventHandler<GridSelectionData>(this.HandleCodeITFileGridSelectionChanged);

            this.InitialiseSecureAreaCodeIT();
        }

        public void RefreshCodeITGrid()
        {
            this.GetCodeITFileList(this.secureAreasView.SelectedAreaId);
        }

        /// <summary>
        /// The selection is read at call time and handed to a fresh BankLinkWorker that shares this
        /// presenter's view; the download action below works the same way.
        /// </summary>
        public void SetSelectedBankLinkAreaFileStatus(BankLinkFileStatuses status)
        {
            var selectedItems = this.secureAreasView.CodeITFileList.SelectedRowData;
            var worker = new BankLinkWorker(this.secureAreasView);
            worker.SetSelectedBankLinkAreaFileStatus(selectedItems, status);
        }

        public void DownloadSelectedBankLinkAreaFiles()
        {
            var selectedItems = this.secureAreasView.CodeITFileList.SelectedRowData;
            var worker = new BankLinkWorker(this.secureAreasView);
            worker.DownloadSelectedBankLinkAreaFiles(selectedItems);
        }

        /// <summary>
        /// Any non-empty selection, one row or many, enables all four file actions, and an empty
        /// one disables them all.
        /// </summary>
        private void HandleCodeITFileGridSelectionChanged(object sender, GridSelectionData e)
        {
            if (e.SelectedItems.Count == 0)
            {
                this.secureAreasView.CodeITEnableOnlineButtonEnabled = false;
                this.secureAreasView.CodeITTakeOfflineButtonEnabled = false;
                this.secureAreasView.CodeITDownloadButtonEnabled = false;
                this.secureAreasView.CodeITDeleteButtonEnabled = false;
                return;
            }

            this.secureAreasView.CodeITEnableOnlineButtonEnabled = true;
            this.secureAreasView.CodeITTakeOfflineButtonEnabled = true;
            this.secureAreasView.CodeITDownloadButtonEnabled = true;
            this.secureAreasView.CodeITDeleteButtonEnabled = true;
        }

        /// <summary>
        /// Column definitions go to the grid once, at construction, before any data source is
        /// bound.
        /// </summary>
        private void InitialiseSecureAreaCodeIT()
        {
            List<SCMGridColumn> columns = new List<SCMGridColumn>();

            columns.Add(new SCMGridColumn("Secure Area", "codeITGridCol1", "web_space_name", true, 106));
            columns.Add(new SCMGridColumn("BankLink Client", "codeITGridCol2", "BankLinkClient", true, 107));
            columns.Add(new SCMGridColumn("File Name", "codeITGridCol3", "Filename", true, 106));
            columns.Add(new SCMGridColumn("From", "codeITGridCol4", "StartDate", true, 67));
            columns.Add(new SCMGridColumn("To", "codeITGridCol5", "EndDate", true, 67));
            columns.Add(new SCMGridColumn("Trans", "codeITGridCol6", "TranCount", true, 48));
            columns.Add(new SCMGridColumn("Uncoded", "codeITGridCol7", "Uncoded", true, 65));
            columns.Add(new SCMGridColumn("Manager", "codeITGridCol8", "ManagersName", true, 71));
            columns.Add(new SCMGridColumn("Email", "codeITGridCol9", "ManagersEmail", true, 106));
            columns.Add(new SCMGridColumn("Status", "codeITGridCol9", "StatusText", true, 67));

            this.secureAreasView.CodeITFileList.InitialiseColumns(columns);
        }
    }
}
