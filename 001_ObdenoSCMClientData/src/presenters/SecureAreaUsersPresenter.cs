/*
 * Lists, adds, edits and deletes the users of the selected secure area in a grid. Construction
 * defines the columns and subscribes to selection and double-click events. RefreshUsersGrid loads
 * the users for the view's selected area on a background worker. Add and edit go through the view
 * loader's dialogs, and adding refreshes the grid when the dialog reports success. Delete asks for
 * confirmation, calls the web service for each selected row and removes that row locally. The size
 * of the selection decides which buttons are enabled.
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
    public class SecureAreaUsersPresenter
    {
        private ISecureAreasView secureAreasView;
        private IViewLoader viewLoader;

        /// <summary>
        /// Clearing the data source first keeps the previous area's users off screen while the new
        /// list loads, and the busy indicator stays up until GetUserListComplete runs.
        /// </summary>
        private void GetSecureAreaUserList(int secureAreaId)
        {
            this.secureAreasView.ShowBusy("Getting user list");

            //clear the current list content
            this.secureAreasView.UsersGrid.GridDataSource = null;
            //fire off asynch process
            var worker = new BackgroundWorker();
            worker.DoWork += new DoWorkEventHandler(this.GetUserListAsync);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.GetUserListComplete);
            worker.RunWorkerAsync(secureAreaId);
        }

        /// <summary>
        /// Reads only the area ID passed as the worker argument and returns the first table of the
        /// result. An exception from the service or the table lookup reaches GetUserListComplete as
        /// e.Error.
        /// </summary>
        private void GetUserListAsync(object sender, DoWorkEventArgs e)
        {
            int secureAreaId = (int)e.Argument;
            //call the webservice
            DataSet userListDataSet = SCMServiceFactory.WebService.GetAreaUsers(Globals.WSSettings, secureAreaId);
            //extract the particular table from the dataset
            DataTable table = userListDataSet.Tables[0];
            //pass the data table out as the result of the asynch call
            e.Result = table;
        }

        /// <summary>
        /// The busy indicator is hidden on success and on error, where the message is shown too.
        /// </summary>
        private void GetUserListComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                //pass result to view
                this.secureAreasView.UsersGrid.GridDataSource = e.Result as DataTable;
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
        /// No users load here; the grid stays empty until RefreshUsersGrid runs.
        /// </summary>
        public SecureAreaUsersPresenter(ISecureAreasView view, IViewLoader viewLoader)
        {
            this.secureAreasView = view;
            this.viewLoader = viewLoader;
            this.InitialiseSecureAreaUsers();
        }

        /// <summary>
        /// ShowAddUserDialog returns whether a user was added; a false result leaves the grid as it
        /// is.
        /// </summary>
        public void AddUser()
        {
            //launch the add user dialog, if successful refresh the grid
            if (this.viewLoader.ShowAddUserDialog(this.secureAreasView.SelectedAreaId))
            {
                this.RefreshUsersGrid();
            }
        }

        /// <summary>
        /// Edit needs exactly one selected row. It is also reached by double-click, so
        /// double-clicking with several rows selected does nothing.
        /// </summary>
        public void EditUser()
        {
            var selectedItems = this.secureAreasView.UsersGrid.SelectedRowData;

            //only allow edit when one item is selected
            if (selectedItems.SelectedItems.Count == 1)
            {
                DataRow selectedRow = selectedItems.SelectedItems[0].RowData;

                if (selectedRow != null)
                {
                    this.viewLoader.ShowEditUserDialog(selectedRow, this.secureAreasView.SelectedAreaId);
                }
            }

        }

        /// <summary>
        /// Each selected row gets its own confirmation, and declined rows are skipped. The local
        /// row is deleted only after the web service call returns. An exception from that call ends
        /// the loop and leaves the rest of the selection untouched.
        /// </summary>
        public void DeleteUser()
        {
            var selectedItems = this.secureAreasView.UsersGrid.SelectedRowData;

            if (selectedItems.SelectedItems.Count > 0)
            {
                //need to create a copy of the list as typically the selectionChanged event
                //will fire in the middle of the foreach cycle
                GridRowData[] copyItems = new GridRowData[selectedItems.SelectedItems.Count];
                selectedItems.SelectedItems.CopyTo(copyItems, 0);

                foreach (var item in copyItems)
                {
                    DataRow selectedRow = item.RowData;
                    if (this.secureAreasView.ConfirmAction(
                        "Confirm User Delete",
                        string.Format("Are you sure you wish to delete the user \"{0}\"?", selectedRow["name"].ToString()))
                        )
                    {
                        //call webservice
                        SCMServiceFactory.WebService.DeleteWebSpaceUser(Globals.WSSettings, this.secureAreasView.SelectedAreaId, Convert.ToInt32(selectedRow["id"]));

                        //if successfull remove the row
                        selectedRow.Delete();
                    }
                }
            }
        }

        public void RefreshUsersGrid()
        {
            this.GetSecureAreaUserList(this.secureAreasView.SelectedAreaId);
        }

        /// <summary>
        /// Zero rows disables both buttons and one row enables both. Two or more rows leave only
        /// delete enabled, since EditUser acts on a single row.
        /// </summary>
        private void HandleUserGridSelectionChanged(object sender, GridSelectionData e)
        {
            if (e.SelectedItems.Count == 0)
            {
                this.secureAreasView.UserEditButtonEnabled = false;
                this.secureAreasView.UserDeleteButtonEnabled = false;
                return;
            }

            if (e.SelectedItems.Count == 1)
            {
                this.secureAreasView.UserEditButtonEnabled = true;
                this.secureAreasView.UserDeleteButtonEnabled = true;
                return;
            }

            this.secureAreasView.UserEditButtonEnabled = false;
            this.secureAreasView.UserDeleteButtonEnabled = true;
        }

        private void HandleUserGridDoubleClick(object sender, EventArgs e)
        {
            this.EditUser();
        }

        /// <summary>
        /// Columns are defined first, then the selection and double-click handlers are attached, so
        /// button states follow the grid from its first selection change.
        /// </summary>
        private void InitialiseSecureAreaUsers()
        {
            List<SCMGridColumn> columns = new List<SCMGridColumn>();

            columns.Add(new SCMGridColumn("Name", "usersGridCol1", "name", true, 200));
            columns.Add(new SCMGridColumn("Username", "usersGridCol2", "UserName", true, 200));
            columns.Add(new SCMGridColumn("Email", "usersGridCol3", "email", true, 200));

            this.secureAreasView.UsersGrid.InitialiseColumns(columns);
            this.secureAreasView.UsersGrid.SelectionChanged += new EventHandler<GridSelectionData>(this.HandleUserGridSelectionChanged);
            this.secureAreasView.UsersGrid.RowDoubleClicked += new EventHandler(this.HandleUserGridDoubleClick);
        }
    }
}
