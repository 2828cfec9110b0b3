using System.Data;
using Obdeno.SCMClient.Data.SCMService;

namespace Obdeno.SCMClient.Data.views
{
    /// <summary>
    /// Opens and closes the program's forms and dialogs for the presenters; the caller supplies it.
    /// </summary>
    public interface IViewLoader
    {
        void LoadLoginView();

        void CloseLoginView();

        bool ShowLoginOptionsDialog();

        bool ShowOptionsDialog(OptionGroups activeGroup);

        void LoadMainFormView();

        void CloseMainFormView();

        IFileTransferProgress ShowFileTransferProgress();

        void CloseFileTransferProgress();

        bool ShowFilePropertiesDialog(WebSpaceFile file);

        bool ShowAddUserDialog(int webSpaceId);

        bool ShowEditUserDialog(DataRow userDetails, int webSpaceId);

        /// <summary>
        /// Returns the new area's id, or 0 when none was made.
        /// </summary>
        int ShowNewAreaDialog();

        bool ShowFolderPropertiesDialog(int secureAreaid, int folderId);
    }
}
