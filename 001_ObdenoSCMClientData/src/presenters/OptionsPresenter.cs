/*
 * Loads and saves the default folder tree and five secure-area email notification templates for an
 * options view. InitialiseView starts two background workers that fetch folders and email settings
 * from the web service. Their completion handlers fill the tree and the email views, and the email
 * handler also keeps the DataRows and subscribes to edit events. Folder add, edit and delete
 * actions and email edits set dirty flags that enable the save button. On save, the folders under
 * the root node are converted back to nested summaries and sent if they changed. The email views
 * are then written back into the kept rows, and only the changed rows are sent.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    public class OptionsPresenter
    {
        private IOptionsView optionsView;
        /// <summary>
        /// Key of the top tree node created when folders load. EditFolder and DeleteFolder refuse
        /// it, and every loaded key is built from it, e.g. "Root:Clients".
        /// </summary>
        private string folderRootKey = "Root";

        /// <summary>
        /// Set by folder add, edit and delete; save sends the folder tree only when this is true.
        /// </summary>
        private bool foldersChanged;

        private bool emailsChanged;
        /// <summary>
        /// Null until the email settings load succeeds, and HandleSaveClicked returns before
        /// touching the email rows while it is null. The five row fields below point into its
        /// EmailSettings table, so changes written to them show up in GetChanges.
        /// </summary>
        private DataSet emailSettingsData;
        private DataRow emailFileRow;
        private DataRow emailNewUserRow;
        private DataRow emailLinkUserRow;
        private DataRow emailBankLinkRow;
        private DataRow emailPasswordRow;


        public OptionsPresenter(IOptionsView view, OptionGroups activeGroup)
        {
            
            this.optionsView = view;
            this.optionsView.ActiveGroup = activeGroup;
            this.InitialiseView();
        }

        public bool FoldersChanged
        {
            get { return this.foldersChanged; }
            // Only a true value touches the view, by enabling save; setting false leaves the
            // button as it is.
            set { this.foldersChanged = value; if (value) { this.optionsView.SaveButtonEnabled = true; } }
        }
        public bool EmailsChanged
        {
            get { return this.emailsChanged; }
            set { this.emailsChanged = value; if (value) { this.optionsView.SaveButtonEnabled = true; } }
        }

        /// <summary>
        /// Both workers run at the same time and may finish in either order. When the starting
        /// thread has a synchronisation context, such as a UI thread, their completion handlers run
        /// back on it, which lets them update the view. HideError runs right after the workers
        /// start, so it clears old errors before either handler can show a new one.
        /// </summary>
        public void InitialiseView()
        {
            this.optionsView.SaveClicked += new EventHandler(this.HandleSaveClicked);

            var getFoldersWorker = new BackgroundWorker();
            getFoldersWorker.DoWork += new DoWorkEventHandler(this.GetDefaultFolders_DoWork);
            getFoldersWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.GetDefaultFolders_RunWorkerCompleted);
            getFoldersWorker.RunWorkerAsync();

            var emailSettingsWorker = new BackgroundWorker();
            emailSettingsWorker.DoWork += new DoWorkEventHandler(this.EmailSettingsWorker_DoWork);
            emailSettingsWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.EmailSettingsWorker_RunWorkerCompleted);
            emailSettingsWorker.RunWorkerAsync();

            this.optionsView.HideError();
        }

        public void AddFolder()
        {
            var selectedNode = this.optionsView.DefaultFoldersTree.SelectedNodeKey;
            //cant add when no folder selected
            if (!string.IsNullOrEmpty(selectedNode))
            {
                // A GUID key cannot collide with the "parent:name" keys built by AddChildFolders,
                // even when the new name matches a sibling. Save uses only node text, so this key
                // never reaches the service.
                string newNodeKey = Guid.NewGuid().ToString();

                this.optionsView.DefaultFoldersTree.ExpandNode(selectedNode);
                this.optionsView.DefaultFoldersTree.AddNode(selectedNode, newNodeKey, "New Folder", null);
                this.optionsView.DefaultFoldersTree.EditNode(newNodeKey);

                this.FoldersChanged = true;
            }
        }

        public void EditFolder()
        {
            var selectedNode = this.optionsView.DefaultFoldersTree.SelectedNodeKey;
            //cant edit root folder or no folder selected
            if (!string.IsNullOrEmpty(selectedNode) && selectedNode != this.folderRootKey)
            {
                this.optionsView.DefaultFoldersTree.EditNode(this.optionsView.DefaultFoldersTree.SelectedNodeKey);
                this.FoldersChanged = true;
            }
        }

        public void DeleteFolder()
        {
            var selectedNode = this.optionsView.DefaultFoldersTree.SelectedNodeKey;
            //cant delete root folder or no folder selected
            if (!string.IsNullOrEmpty(selectedNode) && selectedNode != this.folderRootKey)
            {
                this.optionsView.DefaultFoldersTree.RemoveNode(this.optionsView.DefaultFoldersTree.SelectedNodeKey);
                this.FoldersChanged = true;
            }
        }

        public void HandleSaveClicked(object sender, EventArgs e)
        {
            if (this.foldersChanged)
            {
                var allNodes = this.optionsView.DefaultFoldersTree.GetNodesSummary();
                // allNodes[0] is taken as the root node, so only its children are sent, not the
                // "Default Folders" node itself.
                DefaultFolderSummary[] folders = this.ConvertTreeNodesToDefaultFolders(allNodes[0].ChildNodes);
                // This call runs before the email part, so a folder save is sent even if the email
                // update later throws.
                SCMServiceFactory.WebService.SetDefaultFolders(Globals.WSSettings, folders);
            }

            // Email settings are skipped until they have loaded; all five IDs are assumed present,
            // otherwise a row is null here.
            if (this.emailSettingsData == null)
            {
                return;
            }

            this.SetRowProperties(this.emailFileRow, this.optionsView.FileEmailView);
            this.SetRowProperties(this.emailNewUserRow, this.optionsView.NewUserEmailView);
            this.SetRowProperties(this.emailBankLinkRow, this.optionsView.BankLinkEmailView);
            this.SetRowProperties(this.emailPasswordRow, this.optionsView.PasswordEmailView);
            this.SetRowProperties(this.emailLinkUserRow, this.optionsView.LinkUserEmailView);

            // GetChanges returns null when no row is modified, which the condition treats as
            // nothing to send. The service is called only when a changed row exists, and a false
            // return becomes an exception for the caller.
            DataSet changesSet = this.emailSettingsData.GetChanges();
            if (
                changesSet != null && changesSet.Tables.Count > 0 && changesSet.Tables[0].Rows.Count > 0 &&
                !SCMServiceFactory.WebService.UpdateSecureAreaEmailSettings(Globals.WSSettings, changesSet)
                )
            {
                throw new ApplicationException("Update to Emails Failed");
            }
        }

        /// <summary>
        /// Walks the tree depth first, keeping sibling order and only each node's text. A tree Root
        /// &gt; A &gt; B becomes one summary A whose ChildNodes holds B. An empty list yields an
        /// empty array and ends the recursion.
        /// </summary>
        private DefaultFolderSummary[] ConvertTreeNodesToDefaultFolders(IList<TreeNodeSummary> nodes)
        {
            DefaultFolderSummary[] summaries = new DefaultFolderSummary[nodes.Count];
            for (int i = 0; i < nodes.Count; i++)
            {
                TreeNodeSummary node = nodes[i];
                DefaultFolderSummary summary = new DefaultFolderSummary();
                summary.FolderName = node.NodeText;
                summary.ChildNodes = this.ConvertTreeNodesToDefaultFolders(node.ChildNodes);
                summaries[i] = summary;
            }

            return summaries;
        }

        private void SetRowProperties(DataRow rowToSet, IEmailNotificationView emailValues)
        {
            rowToSet["Subject"] = emailValues.EmailSubject;
            rowToSet["Message"] = emailValues.EmailTemplate;
            rowToSet["Admin_Email"] = emailValues.EmailFromAddress;
            // This is the inverse of the load mapping: DisableSend true stores 0 and false stores
            // 1, and on load only 0 counts as disabled.
            rowToSet["EmailAction"] = emailValues.DisableSend ? 0 : 1;
        }

        private void GetDefaultFolders_DoWork(object sender, DoWorkEventArgs e)
        {
            // Runs on the worker thread; an exception here reaches the completed handler as
            // e.Error instead of being thrown.
            e.Result = SCMServiceFactory.WebService.GetDefaultFolders(Globals.WSSettings);
        }

        private void GetDefaultFolders_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                DefaultFolderSummary[] summaryList = e.Result as DefaultFolderSummary[];
                List<DefaultFolderSummary> folders = new List<DefaultFolderSummary>();
                folders.AddRange(summaryList);

                // The root is added with an empty parent key, then every loaded folder is nested
                // under it.
                this.optionsView.DefaultFoldersTree.AddNode(string.Empty, this.folderRootKey, "Default Folders", null);
                this.AddChildFolders(this.optionsView.DefaultFoldersTree, this.folderRootKey, folders);
                this.optionsView.DefaultFoldersTree.ExpandNode(this.folderRootKey);
            }
            else
            {
                this.optionsView.ShowError(e.Error.Message);
            }
        }

        private void AddChildFolders(ITreeView treeViewFolders, string parentKey, IList<DefaultFolderSummary> folders)
        {
            // Siblings are shown sorted by name with the default string comparer, whatever order
            // the service returned.
            var sortedFolders = folders.OrderBy(s => s.FolderName);

            foreach (var folder in sortedFolders)
            {
                // Keys chain the path of names, e.g. folder Archive under Clients becomes
                // "Root:Clients:Archive".
                string newKey = string.Format("{0}:{1}", parentKey, folder.FolderName);
                treeViewFolders.AddNode(parentKey, newKey, folder.FolderName, null);

                this.AddChildFolders(treeViewFolders, newKey, folder.ChildNodes);
            }

            // Each parent is expanded after its children are added, so the loaded tree opens at
            // every level.
            this.optionsView.DefaultFoldersTree.ExpandNode(parentKey);
        }

        private void EmailSettingsWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            e.Result = SCMServiceFactory.WebService.GetSecureAreaEmailSettings(Globals.WSSettings);
        }

        private void EmailSettingsWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                this.emailSettingsData = (DataSet)e.Result;

                // Rows are matched on ID: 1 file, 2 new user, 3 BankLink, 4 password, 5 link user.
                // A row with any other ID leaves targetView null and is neither shown nor kept.
                foreach (DataRow row in this.emailSettingsData.Tables["EmailSettings"].Rows)
                {
                    //load email settings for each type
                    IEmailNotificationView targetView = null;
                    switch (Convert.ToInt32(row["ID"]))
                    {
                        case 1:
                            this.emailFileRow = row;
                            targetView = this.optionsView.FileEmailView;
                            break;
                        case 2:
                            this.emailNewUserRow = row;
                            targetView = this.optionsView.NewUserEmailView;
                            break;
                        case 3:
                            this.emailBankLinkRow = row;
                            targetView = this.optionsView.BankLinkEmailView;
                            break;
                        case 4:
                            this.emailPasswordRow = row;
                            targetView = this.optionsView.PasswordEmailView;
                            break;
                        case 5:
                            this.emailLinkUserRow = row;
                            targetView = this.optionsView.LinkUserEmailView;
                            break;
                    }

                    if (targetView != null)
                    {
                        targetView.EmailSubject = row["Subject"].ToString();
                        targetView.EmailTemplate = row["Message"].ToString();
                        targetView.EmailFromAddress = row["Admin_Email"].ToString();
                        targetView.DisableSend = (Convert.ToInt32(row["EmailAction"]) == 0);
                    }
                }

                //wire up dirty flags
                this.optionsView.PasswordEmailView.EmailEdited += new EventHandler(this.HandleEmailEdited);
                // These subscriptions come after the loop, so assigning the loaded values above
                // cannot reach HandleEmailEdited and mark the emails as changed.
                this.optionsView.BankLinkEmailView.EmailEdited += new EventHandler(this.HandleEmailEdited);
                this.optionsView.NewUserEmailView.EmailEdited += new EventHandler(this.HandleEmailEdited);
                this.optionsView.FileEmailView.EmailEdited += new EventHandler(this.HandleEmailEdited);
                this.optionsView.LinkUserEmailView.EmailEdited += new EventHandler(this.HandleEmailEdited);
            }
            else
            {
                this.optionsView.ShowError(e.Error.Message);
            }
        }

        private void HandleEmailEdited(object sender, EventArgs e)
        {
            this.EmailsChanged = true;
        }
    }

}
