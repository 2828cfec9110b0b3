/*
 * Runs the add-user dialog for one web space in two stages. The user types or picks an email, then
 * LookUpUser asks the SCM web service whether that email is already known and switches the view to
 * linking the existing account or creating a new one. InitialiseView sets the first-stage layout
 * and CancelLookup returns to it, while CreateUser sends the entered details. Two check-box
 * handlers keep the username and password fields in line with the use-email and auto-generate
 * options.
 */
using System;
using System.Data;
using System.ServiceModel;
using System.Xml;

using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    public class NewUserPresenter
    {
        #region Private Fields
        INewUserView newUserView;
        int webSpaceId;
        #endregion

        #region Constructor
        public NewUserPresenter(INewUserView view, int webSpaceId)
        {
            newUserView = view;
            this.webSpaceId = webSpaceId;
            newUserView.UseEmailForUsernameCheckChanged += new EventHandler(HandleUseEmailForUsernameCheckChanged);
            newUserView.AutoGeneratePasswordCheckChanged += new EventHandler(HandleAutoGeneratePasswordCheckChanged);
            InitialiseView();
        }

        #endregion

        #region Public Methods

        public void SearchEmail()
        {
            string searchEmail = newUserView.UserEmail;
            // The matches come back as a DataSet whose "User" table feeds the email combo.
            DataSet users = SCMServiceFactory.WebService.FindEmail(Globals.WSSettings, searchEmail);
            newUserView.EmailComboDataSource = users.Tables["User"];
        }

        public void LookUpUser()
        {
            string email = newUserView.UserEmail;

            // An invalid email only produces an error message, and the layout stays in its first
            // stage.
            if (SCMClientUtilities.ValidateEmailString(email))
            {
                // The email is locked and Continue is swapped for Back before the service is
                // called, so the chosen email cannot change during the lookup.
                newUserView.EmailComboEnabled = false;
                newUserView.CreateButtonVisible = false;
                newUserView.LinkButtonVisible = false;
                newUserView.ContinueButtonVisible = false;
                newUserView.BackButtonVisible = true;
                newUserView.HideError();
                XmlNode userDetails = SCMServiceFactory.WebService.FindUserEmail(Globals.WSSettings, email);
                // EmailFound is compared as text, so only the exact string "True" counts as found.
                if (userDetails.SelectSingleNode("EmailFound").InnerText == "True")
                {
                    string userName = userDetails.SelectSingleNode("UserName").InnerText;
                    string password = userDetails.SelectSingleNode("Password").InnerText;
                    string firstName = userDetails.SelectSingleNode("FirstName").InnerText;
                    string lastName = userDetails.SelectSingleNode("LastName").InnerText;
                    newUserView.UserDetailsVisible = true;
                    // An existing account keeps its login details hidden and is offered Link
                    // instead of Create.
                    newUserView.UserLoginDetailsVisible = false;
                    newUserView.UserFirstName = firstName;
                    newUserView.UserLastName = lastName;
                    // A blank stored username falls back to the email address.
                    if(!string.IsNullOrEmpty(userName))
                    {
                        newUserView.UserName = userName;
                    }
                    else
                    {
                        newUserView.UserName = email;
                    }
                    // A stored password is reused; an empty one switches the dialog to
                    // auto-generation.
                    if (password.Length > 0) // Use Existing Password
                    {
                        newUserView.UserPassword = password;
                        newUserView.AutoGeneratePassword = false;
                    }
                    else
                    {
                        newUserView.UserPassword = string.Empty;
                        newUserView.AutoGeneratePassword = true;
                    }
                    newUserView.LinkButtonVisible = true;
                }
                else
                {
                    newUserView.UserDetailsVisible = true;
                    newUserView.UserLoginDetailsVisible = true;
                    newUserView.UserFirstName = string.Empty;
                    newUserView.UserLastName = string.Empty;
                    newUserView.UserName = email;
                    newUserView.UserPassword = string.Empty;
                    newUserView.UseEmailForUsername = true;
                    newUserView.AutoGeneratePassword = true;
                    newUserView.CreateButtonVisible = true;
                }
            }
            else
            {
                newUserView.ShowError("Please enter a valid email address.");
            }
        }

        public void CancelLookup()
        {
            // Only visibility, enabled state and the error are reset; field values from the lookup
            // stay in the view.
            InitialiseView();
        }

        public bool CreateUser()
        {
            try
            {
                // With auto-generation on, an empty password is sent; otherwise the typed one is
                // sent. A non-empty result string is shown as an error message.
                string result = SCMServiceFactory.WebService.CreateUser(Globals.WSSettings, this.webSpaceId, newUserView.UserEmail, newUserView.UserFirstName, newUserView.UserLastName, newUserView.UserName, newUserView.AutoGeneratePassword ? string.Empty : newUserView.UserPassword);
                if(result.Length > 0)
                {
                    newUserView.ShowError(result);
                    return false;
                }
                return true;
            }
            catch (FaultException ex)
            {
                newUserView.ShowError(ex.Reason.ToString());
                return false;
            }
        }
        #endregion

        #region Private Methods

        private void InitialiseView()
        {
            // In the first stage only the email combo and Continue are usable; the detail panels
            // and the other buttons are hidden.
            newUserView.EmailComboEnabled = true;
            newUserView.ContinueButtonVisible = true;
            newUserView.LinkButtonVisible = false;
            newUserView.CreateButtonVisible = false;
            newUserView.BackButtonVisible = false;
            newUserView.UserDetailsVisible = false;
            newUserView.UserLoginDetailsVisible = false;
            newUserView.HideError();
        }

        private void HandleUseEmailForUsernameCheckChanged(object sender, EventArgs e)
        {
            if (newUserView.UseEmailForUsername)
            {
                newUserView.UserNameEnabled = false;
                // The email is copied when the box is ticked; later email edits are not followed
                // here.
                newUserView.UserName = newUserView.UserEmail;
            }
            else
            {
                newUserView.UserNameEnabled = true;
            }
        }

        private void HandleAutoGeneratePasswordCheckChanged(object sender, EventArgs e)
        {
            // The password field is editable only while auto-generation is off.
            newUserView.UserPasswordEnabled = !newUserView.AutoGeneratePassword;
        }
        #endregion
    }
}
