/*
 * Drives the edit-user dialog: it loads one user's details, application memberships and per-area
 * folder permissions from the SCM web service, shows them in the view and its folder tree, and
 * writes changes back. The constructor fills the view through InitialiseView, which keeps the
 * memberships DataSet in userApps and the permission arrays in permittedFolders.
 * SetUserAppMembership and SetAccess change those kept copies, and SaveUserDetails sends them to
 * the service. Tree node keys carry the ids, "Area:{areaId}" for areas and
 * "Category:{areaId}:{folderId}" for folders, and SetAccess and SetAccessRecurse get the ids back
 * by splitting on the colon.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.ServiceModel;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    public class EditUserPresenter
    {
        #region Private Fields

        IEditUserView editUserView;
        DataRow userDetails;
        DataSet userApps;
        int userId;
        int secureAreaId;
        /// <summary>
        /// Holds one entry per area the user belongs to. SetAccess replaces an entry's
        /// PermittedFolders array, and SaveUserDetails sends the whole array.
        /// </summary>
        AreaFolderPermissions[] permittedFolders;

        #endregion

        #region Constructor
        public EditUserPresenter(IEditUserView view, DataRow userDetails, int secureAreaId)
        {
            editUserView = view;
            this.userDetails = userDetails;
            this.secureAreaId = secureAreaId;
            editUserView.UseEmailForUsernameCheckChanged += new EventHandler(HandleUseEmailForUsernameCheckChanged);
            // The row's "id" column must hold an integer text, or int.Parse throws before the view
            // is filled.
            userId = int.Parse(this.userDetails["id"].ToString());
            InitialiseView();
            // The check handler is attached only after InitialiseView has built the tree, so node
            // checks made while the tree is filled never reach SetAccess.
            editUserView.FoldersPermissionsTree.CheckChanged += new EventHandler<TreeviewNodeData>(TreeViewFolderPermissions_AfterCheck);
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Attempt to save changes to the selected user's details in the current SCM web space.
        /// </summary>  
        /// <returns>
        /// Returns true if the changes were successfully saved; otherwise, false.
        /// </returns>
        public bool SaveUserDetails()
        {
            try
            {
                // Check Permissions ( At least one folder per area)
                foreach (var areaFolderPermissions in permittedFolders)
                {
                    // One area with an empty permitted list blocks the whole save before anything
                    // is sent to the service.
                    if (areaFolderPermissions.PermittedFolders.Length == 0)
                    {
                        editUserView.ShowError("User cannot have permission to no folders in an area. Please remove the user from the area instead.");
                        return false;
                    }
                }

                // Update user details in the database.
                string result = SCMServiceFactory.WebService.UpdateUser(Globals.WSSettings, secureAreaId, this.userId, this.editUserView.UserEmail, this.editUserView.UserFirstName, this.editUserView.UserLastName, this.editUserView.UserName);
                // UpdateUser reports failure as a non-empty message string; an empty string means
                // the update succeeded.
                if (result.Length > 0)
                {
                    this.editUserView.ShowError(result);
                    return false;
                }

                // Update user details in the local DataRow.
                userDetails["firstname"] = editUserView.UserFirstName;
                userDetails["lastname"] = editUserView.UserLastName;
                userDetails["email"] = editUserView.UserEmail;
                userDetails["username"] = editUserView.UserName;
                // The display name is rebuilt from the first and last name. With first name "Ann"
                // and an empty last name the format gives "Ann " and Trim leaves "Ann".
                userDetails["name"] = string.Format("{0} {1}", editUserView.UserFirstName, editUserView.UserLastName).Trim();

                // Save user application memberships.
                SCMServiceFactory.WebService.SaveSecureUserApplications(Globals.WSSettings, userId, userApps);

                //Save User Permissions
                SCMServiceFactory.WebService.SaveUserPermissions(Globals.WSSettings, userId, permittedFolders);

                return true;
            }
            catch (FaultException ex)
            {
                // Only service faults become an error message in the view; any other exception
                // reaches the caller.
                this.editUserView.ShowError(ex.Reason.ToString());
                return false;
            }
        }
        public void SetUserAppMembership(int index, bool isMember)
        {
            // index is a row position in the same table bound as the view's application data
            // source, so it follows that table's row order.
            userApps.Tables[0].Rows[index]["IsMember"] = isMember;
        }

        /// <summary>
        /// Resets the selected user's user password to a blank string so that their password is auto-generated when they re-join their secure area.
        /// </summary>  
        /// <returns>
        /// Returns true if the changes were successfully saved; otherwise, false.
        /// </returns>
        public bool ResetUserPassword()
        {
            if (editUserView.ConfirmAction("Reset Password", "Are you sure you want to reset the password for this user"))
            {
                // The call is not inside a try block, so a service fault reaches the caller
                // instead of the view's error display.
                SCMServiceFactory.WebService.UpdateUserPassword(Globals.WSSettings, secureAreaId, this.userId, string.Empty);
                return true;
            }
            return false;
        }

        /// <summary>
        /// Opens the secure area logged on as the selected user.
        /// </summary>  
        public void LoginAsSecureAreaUser()
        {
            string webSpaceURL = string.Empty;
            webSpaceURL = SCMServiceFactory.WebService.LoginAsSecureAreaUser(Globals.WSSettings, secureAreaId, userId);
            try
            {
                // The URL from the service goes to the shell first; if that throws Win32Exception,
                // IExplore.exe is started with the URL as its argument.
                Process.Start(webSpaceURL);
            }
            catch (Win32Exception)
            {
                ProcessStartInfo startInfo = new ProcessStartInfo("IExplore.exe", webSpaceURL);
                Process.Start(startInfo);
            }
        }

        public void SetAccess(bool allow)
        {
            var image = allow ? TreeIcons.User : TreeIcons.UserDS;
            var nodeSummary = editUserView.FoldersPermissionsTree.SelectedNodeSummary;
            // Both key shapes keep the area id at index 1. "Category:7:42" splits into Category, 7
            // and 42, giving area 7, and "Area:7" gives the same.
            var keystring = nodeSummary.NodeKey.Split(':');
            var areaId = int.Parse(keystring[1]);
            var areas = permittedFolders.Where(p => p.AreaId == areaId);
            var areaPermissions = areas.FirstOrDefault();
            // The permitted ids are copied into a set so the recursion can add and remove them
            // without duplicates, then written back as a new array.
            var folderPermissions = new HashSet<int>(areaPermissions.PermittedFolders);
            SetAccessRecurse(nodeSummary, allow, image, folderPermissions);
            areaPermissions.PermittedFolders = folderPermissions.ToArray();
        }
        #endregion

        #region Private Methods

        private void SetAccessRecurse(TreeNodeSummary selectedNodeSummary, bool allow, TreeIcons icon, HashSet<int> folderPermissions)
        {
            if (selectedNodeSummary != null)
            {
                // Area nodes are only checked or unchecked; icons, enabled state and the
                // permission set change for folder nodes alone.
                if (!selectedNodeSummary.NodeKey.StartsWith("Area:")) // Area node doesn't memeber of this.
                {
                    editUserView.FoldersPermissionsTree.SetNodeIcon(selectedNodeSummary.NodeKey, icon);
                    editUserView.FoldersPermissionsTree.ShowNodeEnabled(selectedNodeSummary.NodeKey, allow);
                    var kestring = selectedNodeSummary.NodeKey.Split(':');
                    // Index 2 of a folder key is the folder id, for example 42 in "Category:7:42".
                    var id = int.Parse(kestring[2]);
                    // Allowing adds the id only if it is absent and denying removes it only if it
                    // is present, so applying the same state again leaves the set unchanged.
                    if (folderPermissions.Contains(id))
                    {
                        if (!allow)
                        {
                            folderPermissions.Remove(id);
                        }
                    }
                    else
                    {
                        if (allow)
                        {
                            folderPermissions.Add(id);
                        }
                    }
                }
                editUserView.FoldersPermissionsTree.SetNodeChecked(selectedNodeSummary.NodeKey, allow);

                // Children inherit the same decision, so unchecking an area or a folder denies
                // every folder below it.
                foreach (var child in selectedNodeSummary.ChildNodes)
                {
                    SetAccessRecurse(child, allow, icon, folderPermissions);
                }
            }
        }

        /// <summary>
        /// Populates the EditUserView with the user details for the currently selected user. 
        /// </summary>  
        private void InitialiseView()
        {
            editUserView.UserFirstName = userDetails["firstname"].ToString();
            editUserView.UserLastName = userDetails["lastname"].ToString();
            editUserView.UserEmail = userDetails["email"].ToString();
            editUserView.UserName = userDetails["username"].ToString();
            editUserView.HideError();
            // When the username equals the email, the use-email box is ticked and the username
            // field locked, the same state the check handler produces.
            if (userDetails["email"].ToString() == userDetails["username"].ToString())
            {
                editUserView.UseEmailForUsername = true;
                editUserView.UserNameEnabled = false;
            }
            else
            {
                editUserView.UserNameEnabled = true;
            }
            userApps = SCMServiceFactory.WebService.GetSecureUserApplications(Globals.WSSettings, userId);
            // The first table is bound directly, so SetUserAppMembership edits the rows the view
            // displays.
            editUserView.UserApplicationsDataSource = userApps.Tables[0];

            //Load File Area permissions
            var areaPermissions = SCMServiceFactory.WebService.GetUserPermissions(Globals.WSSettings, userId);
            this.permittedFolders = areaPermissions;
            editUserView.FoldersPermissionsTree.ClearNodes();

            // Each area entry becomes a root node named from the webspace cache. Only the area
            // being edited is expanded, while every folder node is expanded as it is added.
            foreach (var areaPermissionItem in this.permittedFolders)
            {
                var permittedFoldersSet = new HashSet<int>(areaPermissionItem.PermittedFolders);

                //Create the Area node
                var workspace = Globals.MyWebspaceCache.GetWebspaceByID(areaPermissionItem.AreaId);
                var areaKey = string.Format("Area:{0}", workspace.ID);
                editUserView.FoldersPermissionsTree.AddNode(string.Empty, areaKey, workspace.Name, null, TreeIcons.SecureArea);
                if(workspace.ID == this.secureAreaId)
                {
                    editUserView.FoldersPermissionsTree.ExpandNode(areaKey);
                }

                //Add Folders
                this.AddChildFolders(editUserView.FoldersPermissionsTree, workspace.ID, areaKey, workspace.Folders, permittedFoldersSet);
            }

        }

        private void AddChildFolders(ITreeView treeViewPermissions, int areaId, string parentKey, IList<WebSpaceFolder> folders, HashSet<int> permittedFoldersSet)
        {
            foreach (var child in folders)
            {
                // Keys combine the area and folder id; area 3 and folder 10 give "Category:3:10",
                // which SetAccess later splits apart.
                var key = string.Format("Category:{0}:{1}", areaId, child.ID);
                var icon = TreeIcons.Folder;
                var isChecked = true;

                // Folders missing from the permitted set are shown disabled and unchecked; all
                // others start enabled and checked.
                if (!permittedFoldersSet.Contains(child.ID))
                {
                    icon = TreeIcons.FolderDisabled;
                    isChecked = false;
                }
                treeViewPermissions.AddNode(parentKey, key, child.Name, null, icon);
                treeViewPermissions.ShowNodeEnabled(key, isChecked);
                treeViewPermissions.SetNodeChecked(key, isChecked);
                treeViewPermissions.ExpandNode(key);
                // The recursion follows the folder hierarchy, with the folder just added as the
                // parent key of its subfolders.
                this.AddChildFolders(treeViewPermissions, areaId, key, child.Folders, permittedFoldersSet);
            }
        }

        private void HandleUseEmailForUsernameCheckChanged(object sender, EventArgs e)
        {
            if (editUserView.UseEmailForUsername)
            {
                editUserView.UserNameEnabled = false;
                // The email is copied once, when the box becomes ticked; this handler does not
                // keep the username in step with later email edits.
                editUserView.UserName = editUserView.UserEmail;
            }
            else
            {
                editUserView.UserNameEnabled = true;
            }
        }

        /// <summary>
        /// Handles the after check event for the folder permission treeview.
        /// </summary>
        private void TreeViewFolderPermissions_AfterCheck(object sender, TreeviewNodeData e)
        {
            //First select the new node.
            editUserView.FoldersPermissionsTree.SelectNode(e.NodeKey);

            //Update the status of the node.
            this.SetAccess(e.Checked);
        }
        #endregion
    }
}
