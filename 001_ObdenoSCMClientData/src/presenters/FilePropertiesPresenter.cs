using Obdeno.SCMClient.Data.views;
using Obdeno.SCMClient.Data.SCMService;

namespace Obdeno.SCMClient.Data.presenters
{
    /// <summary>
    /// Presenter containing the business logic for the file properties forms
    /// </summary>
    public class FilePropertiesPresenter
    {
        private IFilePropertiesView filePropertiesView;
        private WebSpaceFile file;

        /// <summary>
        /// Default constructor to create a file properties presenter.
        /// </summary>
        /// <param name="view">The view</param>
        /// <param name="fileInfo">The file to display</param>
        public FilePropertiesPresenter(IFilePropertiesView view, WebSpaceFile fileInfo)
        {
            filePropertiesView = view;
            file = fileInfo;
        }

        /// <summary>
        /// Initialises the file properties view.
        /// </summary>
        public void InitialiseView()
        {
            filePropertiesView.FileTitle = file.Title;
            filePropertiesView.FileDescription = file.Description;
            filePropertiesView.EnableFrom = file.EnableFrom;
            filePropertiesView.EnableTo = file.EnableTo;
            filePropertiesView.FileLabel = file.Label;
            filePropertiesView.FileSize = file.Size;
            filePropertiesView.ParentFolderName = file.FolderPath;
            filePropertiesView.HideError();
        }

        /// <summary>
        /// Saves the file properties.
        /// </summary>
        public void SaveProperties()
        {
            // Nothing is written back or sent to the service unless the view reports a change, so
            // saving an untouched form has no effect.
            if (filePropertiesView.DataChanged)
            {
                // The local file object is updated before the service call, so if the call throws,
                // the in-memory file already holds the edited values.
                file.Title = filePropertiesView.FileTitle;
                file.Description = filePropertiesView.FileDescription;
                file.EnableFrom = filePropertiesView.EnableFrom;
                file.EnableTo = filePropertiesView.EnableTo;

                // Only title, description and the enable dates are sent; label, size and folder
                // are shown read-only.
                SCMServiceFactory.WebService.UpdateWebSpaceFile(Globals.WSSettings, file.ID, file.Title, file.Description, file.EnableFrom, file.EnableTo);
            }
        }
    }
}
