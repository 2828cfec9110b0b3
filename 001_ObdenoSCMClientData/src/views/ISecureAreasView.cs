/*
 * Defines the secure areas screen in three groups: dashboard charts and tables for the whole
 * client, the same for one area, and the area tree with file, CodeIT file and user grids plus
 * toolbar flags. Like the queues view, it extends ISynchronizeInvoke, so code on other threads can
 * marshal updates onto the view's thread.
 */
using System.ComponentModel;

namespace Obdeno.SCMClient.Data.views
{
    public interface ISecureAreasView : IMainFormView, ISynchronizeInvoke
    {
        #region Client Dashboard

        IDashboardChart SpaceUsageChart { get; }

        IDashboardChart AreaUsageChart { get; }

        IDashboardTable DashboardTableLogins { get; }

        IDashboardTable DashboardTableFiles { get; }

        IDashboardTable DashboardTableBanklink { get; }

        /// <summary>
        /// Setter-only: the owner pushes preformatted text and cannot read it back, so any number
        /// behind the text must be kept elsewhere.
        /// </summary>
        string DiskSpaceAllocated { set; }

        string DiskSpaceUsed { set; }

        string TotalNoAreas { set; }

        #endregion

        #region Area Dashboard

        IDashboardChart AreaSpaceUsageChart { get; }

        IDashboardChart AreaUsageFrequencyChart { get; }

        IDashboardTable AreaDashboardTableLogins { get; }

        IDashboardTable AreaDashboardTableFiles { get; }

        IDashboardTable AreaDashboardTableBanklink { get; }

        /// <summary>
        /// Area-level text values are write-only, like the client-level ones above.
        /// </summary>
        string AreaDiskSpaceUsed { set; }

        string AreaNoFiles { set; }

        #endregion

        #region Areas

        ITreeView TreeViewAreas { get; }

        IDataGrid FileList { get; }

        IDataGrid CodeITFileList { get; }

        IDataGrid UsersGrid { get; }

        string SelectedTreeItemName { get; }

        /// <summary>
        /// Settable, unlike SelectedFolderId, so the owner can change which area counts as current
        /// as well as read it.
        /// </summary>
        int SelectedAreaId { get; set; }

        int SelectedFolderId { get; }

        bool NewAreaButtonEnabled { get; set; }

        bool RenameAreaButtonEnabled { get; set; }

        bool DeleteAreaButtonEnabled { get; set; }

        bool RefreshAreasButtonEnabled { get; set; }

        bool AddFolderButtonEnabled { get; set; }

        bool EditFolderButtonEnabled { get; set; }

        bool DeleteFolderButtonEnabled { get; set; }

        bool UploadFileButtonEnabled { get; set; }

        bool SaveFilesButtonEnabled { get; set; }

        bool DeleteFilesButtonEnabled { get; set; }

        bool FilePropertiesButtonEnabled { get; set; }

        bool FileMarkAsReadButtonEnabled { get; set; }

        bool FileMarkAsUnreadButtonEnabled { get; set; }

        bool CodeITEnableOnlineButtonEnabled { get; set; }

        bool CodeITTakeOfflineButtonEnabled { get; set; }

        bool CodeITDownloadButtonEnabled { get; set; }

        bool CodeITDeleteButtonEnabled { get; set; }
 
        bool UserAddButtonEnabled { get; set; }

        bool UserEditButtonEnabled { get; set; }

        bool UserDeleteButtonEnabled { get; set; }

        bool CopyButtonEnabled { get; set; }

        bool PasteButtonEnabled { get; set; }

        /// <summary>
        /// Gets or sets which kind of context the areas tree is in.
        /// </summary>
        SecureAreaTreeContextTypes SecureAreaTreeContext { get; set; }

        #endregion
    }
}
