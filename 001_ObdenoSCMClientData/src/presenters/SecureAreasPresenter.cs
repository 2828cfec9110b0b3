/*
 * Presents secure areas as a tree and switches the surrounding form between contexts such as
 * dashboard, users, BankLink, unread files, folders and expired files. The tree is rebuilt from
 * Globals.MyWebspaceCache using string node keys like "Area:7", "Users:7" and "Category:7:42", and
 * later methods rebuild those same keys to expand, select, edit or remove nodes, so the formats
 * must stay in step. Selecting a node is expected to lead back into SetSecureAreaTreeContext,
 * which resets every toolbar button and then hands the content area to one of four lazily created
 * sub-presenters. A list of copied files is held between AddSelectedFilesToClipboard and
 * PasteSelectedFiles, and it also decides whether Paste is enabled for folders.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Obdeno.SCMClient.Data.views;
using Obdeno.SCMClient.Data.SCMService;
using System.Diagnostics;
using Obdeno.SCMClient.Data.entities;

namespace Obdeno.SCMClient.Data.presenters
{
    /// <summary>
    /// Presenter containing the business logic for the Secure Areas form.
    /// </summary>
    public class SecureAreasPresenter
    {
        private ISecureAreasView secureAreasView;
        private IViewLoader viewLoader;

        private SecureAreaUsersPresenter usersPresenter;
        private SecureAreaCodeITPresenter codeITPresenter;
        private SecureAreaDashboardPresenter dashboardPresenter;
        private SecureAreaFilesPresenter filesPresenter;

        /// <summary>
        /// Files remembered by the last copy; it lasts for the life of the presenter, so a later
        /// paste into another folder reuses the same list.
        /// </summary>
        private List<WebSpaceFile> filesClipboard;

        /// <summary>
        /// Default constructor to create a Secure Areas dialog presenter.
        /// </summary>
        /// <param name="view">The view</param>
        public SecureAreasPresenter(ISecureAreasView view, IViewLoader viewLoader)
        {
            secureAreasView = view;
            this.viewLoader = viewLoader;
            this.filesClipboard = new List<WebSpaceFile>();

            // The tree must be filled before the Dashboard node can be expanded or selected below.
            InitialiseSecureAreas();

            // Expand and select the dashboard node to trigger the tree view selection event
            secureAreasView.TreeViewAreas.ExpandNode("Dashboard");
            secureAreasView.TreeViewAreas.SelectNode("Dashboard");
        }

        /// <summary>
        /// Gets an instance of the user presenter.
        /// </summary>
        public SecureAreaUsersPresenter UsersPresenter
        {
            get
            {
                // Each sub-presenter is built on first use and then reused, sharing this
                // presenter's view and view loader.
                if (usersPresenter == null)
                {
                    usersPresenter = new SecureAreaUsersPresenter(this.secureAreasView, this.viewLoader);
                }

                return usersPresenter;
            }
        }

        /// <summary>
        /// Gets an instance of the codeIT presenter.
        /// </summary>
        public SecureAreaCodeITPresenter CodeITPresenter
        {
            get
            {
                if (codeITPresenter == null)
                {
                    codeITPresenter = new SecureAreaCodeITPresenter(this.secureAreasView, this.viewLoader);
                }

                return codeITPresenter;
            }
        }

        /// <summary>
        /// Gets an instance of the dashboard presenter.
        /// </summary>
        public SecureAreaDashboardPresenter DashboardPresenter
        {
            get
            {
                if (dashboardPresenter == null)
                {
                    dashboardPresenter = new SecureAreaDashboardPresenter(this.secureAreasView, this.viewLoader);
                }

                return dashboardPresenter;
            }
        }

        /// <summary>
        /// Gets an instance of the files presenter.
        /// </summary>
        public SecureAreaFilesPresenter FilesPresenter
        {
            get
            {
                if (filesPresenter == null)
                {
                    filesPresenter = new SecureAreaFilesPresenter(this.secureAreasView, this.viewLoader);
                }

                return filesPresenter;
            }
        }

        /// <summary>
        /// Sets the view to a given tree context.
        /// </summary>
        /// <param name="context">The context to activate</param>
        public void SetSecureAreaTreeContext(SecureAreaTreeContextTypes context)
        {
            // Every button is switched off first, so each case below only lists what its context
            // allows, and a context left out of the switch ends with all buttons disabled.
            secureAreasView.SecureAreaTreeContext = context;

            secureAreasView.NewAreaButtonEnabled = false;
            secureAreasView.RenameAreaButtonEnabled = false;
            secureAreasView.DeleteAreaButtonEnabled = false;
            secureAreasView.RefreshAreasButtonEnabled = false;

            secureAreasView.AddFolderButtonEnabled = false;
            secureAreasView.EditFolderButtonEnabled = false;
            secureAreasView.DeleteFolderButtonEnabled = false;
            secureAreasView.UploadFileButtonEnabled = false;

            secureAreasView.SaveFilesButtonEnabled = false;
            secureAreasView.DeleteFilesButtonEnabled = false;
            secureAreasView.FilePropertiesButtonEnabled = false;
            secureAreasView.FileMarkAsReadButtonEnabled = false;
            secureAreasView.FileMarkAsUnreadButtonEnabled = false;

            // None of the cases below enables the file selection, CodeIT action or user edit and
            // delete buttons, so they stay off after any call to this method.
            secureAreasView.CodeITEnableOnlineButtonEnabled = false;
            secureAreasView.CodeITTakeOfflineButtonEnabled = false;
            secureAreasView.CodeITDownloadButtonEnabled = false;
            secureAreasView.CodeITDeleteButtonEnabled = false;

            secureAreasView.UserAddButtonEnabled = false;
            secureAreasView.UserEditButtonEnabled = false;
            secureAreasView.UserDeleteButtonEnabled = false;

            secureAreasView.CopyButtonEnabled = false;
            secureAreasView.PasteButtonEnabled = false;

            switch (context)
            {
                // The none and default branches, like expiredfiles, leave every button disabled
                // and only expiredfiles still loads content.
                case SecureAreaTreeContextTypes.none:
                    break;
                case SecureAreaTreeContextTypes.dashboard:
                    this.secureAreasView.NewAreaButtonEnabled = true;
                    this.secureAreasView.RefreshAreasButtonEnabled = true;

                    this.DashboardPresenter.RenderDashboard();
                    break;
                case SecureAreaTreeContextTypes.users:
                    this.secureAreasView.NewAreaButtonEnabled = true;
                    this.secureAreasView.RenameAreaButtonEnabled = true;
                    this.secureAreasView.DeleteAreaButtonEnabled = true;
                    this.secureAreasView.RefreshAreasButtonEnabled = true;
                    this.secureAreasView.UserAddButtonEnabled = true;

                    this.UsersPresenter.RefreshUsersGrid();
                    break;
                case SecureAreaTreeContextTypes.expiredfiles:
                    // Expired files are listed by context alone, with no area or folder, because
                    // the Archive node is built with area and folder ids of 0.
                    this.FilesPresenter.GetFileList(context);
                    break;
                case SecureAreaTreeContextTypes.securearea:
                    this.secureAreasView.NewAreaButtonEnabled = true;
                    this.secureAreasView.RenameAreaButtonEnabled = true;
                    this.secureAreasView.DeleteAreaButtonEnabled = true;
                    this.secureAreasView.RefreshAreasButtonEnabled = true;
                    this.secureAreasView.AddFolderButtonEnabled = true;

                    this.DashboardPresenter.RenderAreaDashboard();
                    break;
                case SecureAreaTreeContextTypes.codeit:
                    this.secureAreasView.NewAreaButtonEnabled = true;
                    this.secureAreasView.RenameAreaButtonEnabled = true;
                    this.secureAreasView.DeleteAreaButtonEnabled = true;
                    this.secureAreasView.RefreshAreasButtonEnabled = true;

                    this.CodeITPresenter.RefreshCodeITGrid();
                    break;
                case SecureAreaTreeContextTypes.unreadfiles:
                    this.secureAreasView.NewAreaButtonEnabled = true;
                    this.secureAreasView.RenameAreaButtonEnabled = true;
                    this.secureAreasView.DeleteAreaButtonEnabled = true;
                    this.secureAreasView.RefreshAreasButtonEnabled = true;

                    this.FilesPresenter.GetFileList(secureAreasView.SelectedAreaId, secureAreasView.SelectedFolderId, context);
                    break;
                case SecureAreaTreeContextTypes.category:
                    this.secureAreasView.NewAreaButtonEnabled = true;
                    this.secureAreasView.RenameAreaButtonEnabled = true;
                    this.secureAreasView.DeleteAreaButtonEnabled = true;
                    this.secureAreasView.RefreshAreasButtonEnabled = true;

                    secureAreasView.AddFolderButtonEnabled = true;
                    secureAreasView.EditFolderButtonEnabled = true;
                    secureAreasView.DeleteFolderButtonEnabled = true;
                    secureAreasView.UploadFileButtonEnabled = true;
                    // Paste is offered only when a copy has been made, for example two copied
                    // files gives a count of 2 and enables it, an empty clipboard keeps it off.
                    secureAreasView.PasteButtonEnabled = this.filesClipboard.Count > 0;

                    this.FilesPresenter.GetFileList(secureAreasView.SelectedAreaId, secureAreasView.SelectedFolderId, context);
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Refresh all the Secure Areas.
        /// </summary>
        public void RefreshAllAreas()
        {
            // The cache is cleared before the rebuild so InitialiseSecureAreas enumerates
            // WebSpaces after the clear rather than the entries already held.
            Globals.MyWebspaceCache.Clear();

            // The key is read before ClearNodes removes the nodes; because keys are rebuilt from
            // the same ids, the same string such as "Category:3:55" selects the matching node
            // again if it still exists.
            string selectedNode = this.secureAreasView.TreeViewAreas.SelectedNodeKey;
            this.InitialiseSecureAreas();
            this.secureAreasView.TreeViewAreas.ExpandNode(selectedNode);
            this.secureAreasView.TreeViewAreas.SelectNode(selectedNode);
        }

        /// <summary>
        /// Refreshes the current view.
        /// </summary>
        public void RefreshCurrentView()
        {
            // Re-running the current context resets the buttons and reloads the grid or dashboard
            // without rebuilding the tree.
            this.SetSecureAreaTreeContext(this.secureAreasView.SecureAreaTreeContext);
        }

        /// <summary>
        /// Creates a new Secure Area.
        /// </summary>
        public void CreateNewArea()
        {
            // Only a positive id counts as a created area; zero or a negative value leaves the
            // tree untouched.
            int newAreaId = this.viewLoader.ShowNewAreaDialog();
            if (newAreaId > 0)
            {
                this.InitialiseSecureAreas();

                // For a new area with id 12 this gives "Users:12", the node InitialiseSecureAreas
                // just added under "Area:12".
                string webSpaceUsersNode = string.Format("Users:{0}", newAreaId.ToString());

                this.secureAreasView.TreeViewAreas.ExpandNode(webSpaceUsersNode);
                this.secureAreasView.TreeViewAreas.SelectNode(webSpaceUsersNode);

                // After the Users node is selected, the user presenter starts adding the first
                // user for the new area.
                this.UsersPresenter.AddUser();
            }
        }

        /// <summary>
        /// Renames the currently selected Secure Area, if there is one.
        /// </summary>
        public void RenameCurrentArea()
        {
            int areaId = this.secureAreasView.SelectedAreaId;

            if (areaId > 0)
            {
                string areaNode = string.Format("Area:{0}", areaId.ToString());
                // This only puts the node into edit mode; the new name is saved later through
                // SaveTreeItemName when the view reports the edit.
                this.secureAreasView.TreeViewAreas.EditNode(areaNode);
            }
        }

        /// <summary>
        /// Deletes the currently selected Secure Area, if there is one.
        /// </summary>
        public void DeleteCurrentArea()
        {
            int areaId = this.secureAreasView.SelectedAreaId;

            // The area is taken from the cache, so an id with no cached area is refused with a
            // warning and no service call.
            Obdeno.SCMClient.Data.entities.WebSpace area = Globals.MyWebspaceCache.GetWebspaceByID(areaId);

            if (area == null)
            {
                this.secureAreasView.ShowUserMessage(TraceLevel.Warning, "Attempt to delete a non existant Secure Area has been denied.");
            }
            else
            {
                // Both prompts must be accepted, and the && stops the second warning from showing
                // if the first is declined.
                if (this.secureAreasView.ConfirmAction(
                    "Confirm Delete Secure Area",
                    string.Format("Are you sure you wish to delete the Secure Area \"{0}\"?", area.Name))
                    &&
                    this.secureAreasView.ConfirmAction(
                    "Confirm Delete Secure Area",
                    "If you continue with this action, all user accounts and all documents in this Secure Area will be deleted."))
                {
                    SCMServiceFactory.WebService.DeleteWebSpace(Globals.WSSettings, areaId);
                    // The deleted area is dropped from the cached list so that the rebuild below
                    // no longer adds its nodes.
                    Globals.MyWebspaceCache.WebSpaces.Remove(area);

                    this.InitialiseSecureAreas();

                    this.secureAreasView.TreeViewAreas.ExpandNode("Dashboard");
                    this.secureAreasView.TreeViewAreas.SelectNode("Dashboard");
                }
            }
        }

        /// <summary>
        /// Adds the selected items in the file list to the files clipboard.
        /// </summary>
        public void AddSelectedFilesToClipboard()
        {
            // Clearing first makes each copy replace the earlier selection instead of adding to
            // it.
            this.filesClipboard.Clear();

            foreach (GridRowData row in this.secureAreasView.FileList.SelectedRowData.SelectedItems)
            {
                this.filesClipboard.Add(row.RowObject as WebSpaceFile);
            }

            // Update the view
            this.secureAreasView.PasteButtonEnabled = this.filesClipboard.Count > 0;
        }

        /// <summary>
        /// Copies the files in the files clipboard to the currently selected folder.
        /// </summary>
        public void PasteSelectedFiles()
        {
            // A folder id above 0 is needed because area, users, BankLink and unread nodes carry
            // folder id 0, so pasting works only on a folder node.
            if (this.filesClipboard.Count > 0 && this.secureAreasView.SelectedFolderId > 0)
            {
                // Titles are joined so the prompt lists each file quoted on its own line, for
                // example titles A and B show as "A", newline, "B".
                string[] fileTitles = this.filesClipboard.Select(f => f.Title).ToArray();

                if (this.secureAreasView.ConfirmAction(
                    "Copy Files",
                    string.Format("Are you sure you want to copy the following files to \"{0}\" folder?\n\"{1}\"",
                    this.secureAreasView.SelectedTreeItemName,
                    string.Join("\",\n\"", fileTitles))))
                {
                    SCMServiceFactory.WebService.CopyFile(
                        Globals.WSSettings,
                        this.filesClipboard.ToArray(),
                        this.secureAreasView.SelectedAreaId,
                        this.secureAreasView.SelectedFolderId);

                    this.filesPresenter.GetFileList(
                        this.secureAreasView.SelectedAreaId,
                        this.secureAreasView.SelectedFolderId,
                        this.secureAreasView.SecureAreaTreeContext);

                    // The cache is cleared after the copy, so later reads of it do not use the
                    // lists held before the copy.
                    Globals.MyWebspaceCache.Clear();
                }
            }
        }

        #region Private methods

        private void InitialiseSecureAreas()
        {
            // The tree is cleared before rebuilding so repeated calls from refresh, create and
            // delete do not duplicate nodes.
            this.secureAreasView.TreeViewAreas.ClearNodes();

            // An empty parent key adds a root node; "Dashboard" is the parent key each area node
            // uses below.
            this.secureAreasView.TreeViewAreas.AddNode(
                string.Empty,
                "Dashboard",
                "Dashboard",
                new AreaTreeContext(0, 0, SecureAreaTreeContextTypes.dashboard),
                TreeIcons.Chart);

            // Each area gets a node "Area:{id}" holding three fixed children, Users, BankLink and
            // Unread Files, in that order and followed by its folder tree.
            foreach (Obdeno.SCMClient.Data.entities.WebSpace webSpace in Globals.MyWebspaceCache.WebSpaces)
            {
                string webSpaceNode = string.Format("Area:{0}", webSpace.ID.ToString());

                this.secureAreasView.TreeViewAreas.AddNode(
                    "Dashboard",
                    webSpaceNode,
                    webSpace.Name,
                    new AreaTreeContext(0, webSpace.ID, SecureAreaTreeContextTypes.securearea),
                    TreeIcons.SecureArea);

                this.secureAreasView.TreeViewAreas.AddNode(
                    webSpaceNode,
                    string.Format("Users:{0}", webSpace.ID.ToString()),
                    "Users",
                    new AreaTreeContext(0, webSpace.ID, SecureAreaTreeContextTypes.users),
                    TreeIcons.User);

                this.secureAreasView.TreeViewAreas.AddNode(
                    webSpaceNode,
                    string.Format("CodeIT:{0}", webSpace.ID.ToString()),
                    "BankLink",
                    new AreaTreeContext(0, webSpace.ID, SecureAreaTreeContextTypes.codeit),
                    TreeIcons.Banklink);

                this.secureAreasView.TreeViewAreas.AddNode(
                    webSpaceNode,
                    string.Format("Unread:{0}", webSpace.ID.ToString()),
                    "Unread Files",
                    new AreaTreeContext(0, webSpace.ID, SecureAreaTreeContextTypes.unreadfiles),
                    TreeIcons.FolderNew);

                this.AddChildFolders(this.secureAreasView.TreeViewAreas, webSpace.ID, webSpaceNode, webSpace.Folders);
            }

            // The expired files node is added last, so it appears after every area.
            this.secureAreasView.TreeViewAreas.AddNode(
                string.Empty,
                "Archive",
                "Expired Files",
                new AreaTreeContext(0, 0, SecureAreaTreeContextTypes.expiredfiles),
                TreeIcons.FolderDeleted);
        }

        /// <summary>
        /// Walks the folder tree depth first, adding each folder under its parent key and then
        /// recursing into its own sub-folders, which ends at folders with no children.
        /// </summary>
        private void AddChildFolders(ITreeView treeViewAreas, int areaId, string parentKey, IList<Obdeno.SCMClient.Data.entities.WebSpaceFolder> folders)
        {
            foreach (Obdeno.SCMClient.Data.entities.WebSpaceFolder folder in folders)
            {
                // Keys carry both area and folder ids, for example area 7 and folder 42 give
                // "Category:7:42", the format AddFolder, EditFolder and DeleteFolder rebuild.
                string folderNode = string.Format("Category:{0}:{1}", areaId.ToString(), folder.ID.ToString());

                // Folder contexts pass the folder id first and the area id second, the reverse of
                // what the area level nodes hold in the first slot, which is 0 for them.
                treeViewAreas.AddNode(
                    parentKey,
                    folderNode,
                    folder.Name,
                    new AreaTreeContext(folder.ID, areaId, SecureAreaTreeContextTypes.category));

                this.AddChildFolders(treeViewAreas, areaId, folderNode, folder.Folders);
            }
        }

        #endregion Private methods

        #region Methods called directly from the View

        /// <summary>
        /// Creates a new folder on the tree for editing.
        /// </summary>
        public void AddFolder()
        {
            int parentAreaId = this.secureAreasView.SelectedAreaId;
            int parentFolderId = this.secureAreasView.SelectedFolderId;

            string parentKey = string.Empty;

            // With a folder selected the new folder goes under it; otherwise, with folder id 0, it
            // goes directly under the area node, for example area 3 gives "Area:3".
            if (parentFolderId > 0)
            {
                parentKey = string.Format("Category:{0}:{1}", parentAreaId.ToString(), parentFolderId.ToString());
            }
            else
            {
                parentKey = string.Format("Area:{0}", parentAreaId.ToString());
            }

            if (!string.IsNullOrEmpty(parentKey))
            {
                // The service creates the folder with a default name first; parentFolderId 0 is
                // passed through unchanged when the parent is the area itself.
                int newFolderId = SCMServiceFactory.WebService.CreateCategory(
                    Globals.WSSettings,
                    parentAreaId,
                    "New Folder",
                    string.Empty,
                    parentFolderId);

                // A positive id means the folder was created; otherwise an ApplicationException is
                // thrown and the tree is not changed.
                if (newFolderId > 0)
                {
                    string folderNode = string.Format("Category:{0}:{1}", this.secureAreasView.SelectedAreaId.ToString(), newFolderId.ToString());

                    // The parent is expanded before the child is added and put into edit mode, so
                    // the new node is visible while the user renames it.
                    this.secureAreasView.TreeViewAreas.ExpandNode(parentKey);

                    this.secureAreasView.TreeViewAreas.AddNode(
                        parentKey,
                        folderNode,
                        "New Folder",
                        new AreaTreeContext(newFolderId, parentAreaId, SecureAreaTreeContextTypes.category));

                    // Editing starts right away so the default name can be replaced; the rename is
                    // saved through the category case of SaveTreeItemName.
                    this.secureAreasView.TreeViewAreas.EditNode(folderNode);
                }
                else
                {
                    throw new ApplicationException("Failed to create the requested folder");
                }
            }
        }

        /// <summary>
        /// Edits the name of the currently selected folder in the tree, if there is one.
        /// </summary>
        public void EditFolder()
        {
            int folderId = this.secureAreasView.SelectedFolderId;

            if (folderId > 0)
            {
                // The key must match the format used by AddChildFolders or EditNode will not find
                // the node.
                string folderNode = string.Format("Category:{0}:{1}", this.secureAreasView.SelectedAreaId.ToString(), folderId.ToString());

                this.secureAreasView.TreeViewAreas.EditNode(folderNode);
            }
        }

        /// <summary>
        /// Displays the properties dialog for the currently selected folder, if there is one.
        /// </summary>
        public void ShowFolderProperties()
        {
            int folderId = this.secureAreasView.SelectedFolderId;

            if (folderId > 0)
            {
                // Properties need both ids, since folder ids are always paired with their area id
                // in this class.
                this.viewLoader.ShowFolderPropertiesDialog(this.secureAreasView.SelectedAreaId, folderId);
            }
        }

        /// <summary>
        /// Deletes the currently selected folder, if there is one.
        /// </summary>
        public void DeleteFolder()
        {
            int folderId = this.secureAreasView.SelectedFolderId;

            // The && means no confirmation is asked when no folder is selected.
            if (folderId > 0 &&
                this.secureAreasView.ConfirmAction(
                "Confirm Delete",
                string.Format("Are you sure you want to delete the \"{0}\" folder?", this.secureAreasView.SelectedTreeItemName)))
            {
                // The key is built before the service call so the same node that was confirmed is
                // removed from the tree afterwards.
                string folderNode = string.Format("Category:{0}:{1}", this.secureAreasView.SelectedAreaId.ToString(), folderId.ToString());

                SCMServiceFactory.WebService.DeleteWebSpaceCategory(Globals.WSSettings, this.secureAreasView.SelectedAreaId, this.secureAreasView.SelectedFolderId);

                this.secureAreasView.TreeViewAreas.RemoveNode(folderNode);
            }
        }

        /// <summary>
        /// Called by the view when a tree edit ends; it returns true only when a rename call was
        /// made and, for an area, the service reported success, and false when cancelled, refused
        /// or for any other node type.
        /// </summary>
        public bool SaveTreeItemName(SecureAreaTreeContextTypes type, int webSpaceId, int itemId, int parentFolderId, string oldName, string newName)
        {
            // A blank or null name is refused with an exception before any prompt or service call.
            if (!string.IsNullOrEmpty(newName))
            {
                switch (type)
                {
                    case SecureAreaTreeContextTypes.securearea:
                        {
                            StringBuilder confirm = new StringBuilder();

                            confirm.AppendFormat("Rename '{0}' to '{1}'?", oldName, newName);
                            confirm.AppendLine();
                            confirm.AppendLine();
                            // The warning follows two line breaks, so it shows as a separate
                            // paragraph under the rename question.
                            confirm.Append("WARNING: This will cause currently logged in users to be disconnected!");

                            if (this.secureAreasView.ConfirmAction("Rename Secure Area", confirm.ToString()))
                            {
                                // The cached name is updated only after the service confirms, so a
                                // failed rename leaves the cache as it was.
                                if (SCMServiceFactory.WebService.RenameWebSpace(Globals.WSSettings, webSpaceId, newName))
                                {
                                    // Update the web space name in the browser cache
                                    Globals.MyWebspaceCache.GetWebspaceByID(webSpaceId).Name = newName;

                                    return true;
                                }
                                else
                                {
                                    // Failed to update the selected Web Space, ensure it DOES still exist!
                                    this.secureAreasView.ShowUserMessage(TraceLevel.Error, string.Format("Unable to re-name the area '{0}'.\nPlease ensure the area still exists and try again.", oldName));
                                }
                            }
                        }
                        // A declined prompt or failed rename ends here and falls through to return
                        // false.
                        break;
                    case SecureAreaTreeContextTypes.category:
                        // A category rename needs a real folder id; with id 0 nothing is sent and
                        // false is returned.
                        if (itemId > 0)
                        {
                            // The parent folder id is passed along with the new name, and true is
                            // returned once this call comes back.
                            SCMServiceFactory.WebService.UpdateWebSpaceCategory(Globals.WSSettings, webSpaceId, itemId, newName, parentFolderId);
                            return true;
                        }
                        break;
                }
            }
            else
            {
                throw new ApplicationException("Name cannot be blank");
            }

            return false;
        }
        #endregion Methods called directly from the View
    }
}
