/*
 * Backs the new-area dialog: it fills in a placeholder name, checks the entered name, asks the SCM
 * web service to create the area and hands the new id to the view.
 */
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    public class NewAreaPresenter
    {
        #region Private Fields
        INewAreaDialog newAreaView;
        #endregion

        #region Constructor
        public NewAreaPresenter(INewAreaDialog view)
        {
            newAreaView = view;
            InitialiseView();
        }
        #endregion
        
        #region Private Methods

        private void InitialiseView()
        {
            // The placeholder is not empty, so accepting it unchanged passes the check in
            // CreateArea.
            newAreaView.AreaName = "New area ...";
            newAreaView.HideError();
        }

        public bool CreateArea()
        {
            string areaName = newAreaView.AreaName;
            newAreaView.HideError();

            // Only a null or empty name is rejected; a name made of spaces still goes to the
            // service.
            if (string.IsNullOrEmpty(areaName))
            {
                newAreaView.ShowError("Please enter a name for the new area.");
                return false;
            }
            
            int newAreaId = SCMServiceFactory.WebService.CreateWebSpace(Globals.WSSettings, areaName);
            
            // The service signals a failed creation with id 0.
            if (newAreaId == 0)
            {
                newAreaView.ShowError("Unable to create an area named \"" + areaName + "\".\n" +
                    "A Secure Area or Security Group by this name already exists.\n\n" +
                    "Please try an alternative area name.");
                return false;
            }
            // The webspace cache is cleared so later lookups fetch the new area.
            Globals.MyWebspaceCache.Clear();
            newAreaView.NewAreaId = newAreaId;
            return true;
        }
        #endregion
    }
}
