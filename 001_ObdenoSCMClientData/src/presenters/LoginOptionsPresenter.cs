using System;
using System.Linq;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters
{
    /// <summary>
    /// Presenter containing the business logic for the login options form.
    /// </summary>
    public class LoginOptionsPresenter
    {
        private ILoginOptionsView loginOptionsView;

        /// <summary>
        /// Default constructor to create a Login Options presenter.
        /// </summary>
        /// <param name="view">The view</param>
        public LoginOptionsPresenter(ILoginOptionsView view)
        {
            this.loginOptionsView = view;

            // The constructor initialises the view, so handlers are attached once per presenter;
            // calling InitialiseView again would attach them a second time.
            this.InitialiseView();
        }

        #region Delegates

        /// <summary>
        /// Handles the Changed event of the useProxyCheck control.
        /// </summary>
        /// <param name="sender">The source of the event</param>
        /// <param name="e">The event arguments</param>
        public void HandleUseProxyCheckChanged(object sender, EventArgs e)
        {
            // Proxy fields follow the checkbox so they are editable only while a proxy is in use.
            this.loginOptionsView.ProxySettingsEnabled = this.loginOptionsView.UseProxy;
        }
        #endregion Delegates

        /// <summary>
        /// Initialises the login options view from application settings.
        /// </summary>
        public void InitialiseView()
        {
            this.loginOptionsView.QueueLocation = Globals.RegistrySettings.QueueLocation;
            this.loginOptionsView.UseProxy = Globals.AppSettings.UseProxy;
            this.loginOptionsView.ProxySettingsEnabled = Globals.AppSettings.UseProxy;
            this.loginOptionsView.ProxyHost = Globals.AppSettings.ProxyHost;
            this.loginOptionsView.ProxyPort = Globals.AppSettings.ProxyPort;
            this.loginOptionsView.ProxyUsername = Globals.AppSettings.ProxyUsername;
            // The password is stored encrypted and decrypted only for display; save encrypts it
            // again.
            this.loginOptionsView.ProxyPassword = SCMClientUtilities.DecryptPassword(Globals.AppSettings.ProxyPassword);
            this.loginOptionsView.DisableHttpKeepalives = Globals.AppSettings.DisableKeepAlives;

            this.loginOptionsView.HideError();

            this.loginOptionsView.SaveClicked += new EventHandler(HandleSaveClicked);
            this.loginOptionsView.UseProxyCheckChanged += new EventHandler(HandleUseProxyCheckChanged);
        }

        /// <summary>
        /// Handles the click event of the Save button.
        /// </summary>
        /// <param name="sender">The source of the event</param>
        /// <param name="e">The event arguments</param>
        public void HandleSaveClicked(object sender, EventArgs e)
        {
            Globals.AppSettings.UseProxy = this.loginOptionsView.UseProxy;
            Globals.AppSettings.ProxyHost = this.loginOptionsView.ProxyHost;
            Globals.AppSettings.ProxyPort = this.loginOptionsView.ProxyPort;
            Globals.AppSettings.ProxyUsername = this.loginOptionsView.ProxyUsername;
            Globals.AppSettings.ProxyPassword = SCMClientUtilities.EncryptPassword(this.loginOptionsView.ProxyPassword);
            Globals.AppSettings.DisableKeepAlives = this.loginOptionsView.DisableHttpKeepalives;
            // App settings are saved before the queue location is written, so a registry
            // permission failure does not lose the proxy changes.
            Globals.AppSettings.Save();

            try
            {
                // The queue location is written separately because writing it can require
                // administrator rights. Failure is shown as an error rather than thrown.
                Globals.RegistrySettings.QueueLocation = this.loginOptionsView.QueueLocation;
            }
            catch (System.UnauthorizedAccessException)
            {
                this.loginOptionsView.ShowError("Failed to save the new queue location. Administrator permissions are required to change the queue location.");
            }
        }
    }
}
