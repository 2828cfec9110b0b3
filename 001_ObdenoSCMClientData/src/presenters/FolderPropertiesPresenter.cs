/*
 * Loads one folder's permission table for a secure area from the SCM web service, binds its first
 * table to the properties view, and lets the view toggle rows before the whole DataSet is saved
 * back. InitialiseView runs in the constructor, so the DataSet exists before SetFolderPermission
 * or SaveFolderDetails is called.
 */
using System.Data;

using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;
using Obdeno.SCMClient.Data.entities;
using System.ServiceModel;

namespace Obdeno.SCMClient.Data.presenters
{
    public class FolderPropertiesPresenter
    {
        #region Private Fields
        IFolderPropertiesView folderPropertiesView;
        DataSet folderPermissions;
        int secureAreaId;
        int folderId;
        #endregion

        #region Constructor
        public FolderPropertiesPresenter(IFolderPropertiesView view, int secureAreaId, int folderId)
        {
            folderPropertiesView = view;
            this.secureAreaId = secureAreaId;
            this.folderId = folderId;
            InitialiseView();
        }
        #endregion

        #region Public Methods

        public bool SaveFolderDetails()
        {
            try
            {
                // The full DataSet is sent, including rows that were not touched; only a service
                // fault is caught and shown as an error.
                SCMServiceFactory.WebService.SaveFolderPermissions(Globals.WSSettings, this.secureAreaId, this.folderId, this.folderPermissions);
                return true;
            }
            catch (FaultException ex)
            {
                folderPropertiesView.ShowError(ex.Reason.ToString());
                return false;
            }
        }

        public void SetFolderPermission(int index, bool canView)
        {
            // index counts rows of the bound table, so it matches the order the view displays.
            folderPermissions.Tables[0].Rows[index]["CanView"] = canView;
        }

        #endregion

        #region Private Method

        private void InitialiseView()
        {
            folderPropertiesView.HideError();
            folderPermissions = SCMServiceFactory.WebService.GetFolderPermissions(Globals.WSSettings, this.secureAreaId, this.folderId);
            folderPropertiesView.FolderPermissionsDataSource = folderPermissions.Tables[0];
        }
        #endregion
    }
}
