/*
 * Stands in for the real view loader without showing any UI, recording in one private flag per
 * view or dialog whether it is open. Load and Show calls set their flag and Close calls clear it.
 * Every dialog reports that it was not accepted by returning false, the new-area dialog returns 0
 * and the progress view returns null, so callers always take their declined or empty path.
 */
using System.Data;
using Obdeno.SCMClient.Data.views;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.entities;

namespace Obdeno.SCMClient.Data
{
    /// <summary>
    /// Mock view loader used in nunit testing.
    /// </summary>
    public class MockViewLoader : IViewLoader
    {
        #region Private Fields
        bool loginViewWasLoaded;
        bool loginOptionsViewWasLoaded;
        bool optionsViewWasLoaded;
        bool mainFormViewWasLoaded;
        bool fileTransferProgressViewWasLoaded;
        bool filePropertiesDialogWasLoaded;
        bool addUserDialogWasLoaded;
        bool editUserDialogWasLoaded;
        bool folderPropertiesDialogWasLoaded;
        bool newAreaDialogWasLoaded;
        #endregion


        #region IViewLoader Members

        public void LoadLoginView()
        {
            loginViewWasLoaded = true;
        }

        public void CloseLoginView()
        {
            loginViewWasLoaded = false;
        }

        /// <summary>
        /// Always reports the dialog as dismissed, so a caller never acts on changed options.
        /// </summary>
        public bool ShowLoginOptionsDialog()
        {
            loginOptionsViewWasLoaded = true;
            return false;
        }

        public bool ShowOptionsDialog(OptionGroups activeGroup)
        {
            optionsViewWasLoaded = true;
            return false;
        }

        public void LoadMainFormView()
        {
            mainFormViewWasLoaded = true;
        }

        public void CloseMainFormView()
        {
            mainFormViewWasLoaded = false;
        }

        /// <summary>
        /// Callers get null rather than a progress object, so nothing can be reported through the
        /// result.
        /// </summary>
        public IFileTransferProgress ShowFileTransferProgress()
        {
            fileTransferProgressViewWasLoaded = true;
            return null;
        }

        public void CloseFileTransferProgress()
        {
            fileTransferProgressViewWasLoaded = false;
        }

        public bool ShowFilePropertiesDialog(WebSpaceFile file)
        {
            filePropertiesDialogWasLoaded = true;
            return false;
        }

        public bool ShowAddUserDialog(int webSpaceId)
        {
            addUserDialogWasLoaded = true;
            return false;
        }

        public bool ShowEditUserDialog(DataRow userDetails, int webSpaceId)
        {
            editUserDialogWasLoaded = true;
            return false;
        }

        /// <summary>
        /// Returns 0 as the area id without creating anything.
        /// </summary>
        public int ShowNewAreaDialog()
        {
            newAreaDialogWasLoaded = true;
            return 0;
        }

        public bool ShowFolderPropertiesDialog(int secureAreaid, int folderId)
        {
            folderPropertiesDialogWasLoaded = true;
            return false;
        }

        #endregion
    }
}
