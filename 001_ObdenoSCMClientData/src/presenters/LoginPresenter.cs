/*
 * Drives the login screen through ILoginView and IViewLoader, doing the network work on
 * BackgroundWorker threads. InitialiseLogin fills the view from saved settings and, when URL, user
 * and password are all stored, starts connecting early; DoLogin then runs ProcessLogin, which
 * waits for that early connect, calls ConnectServer again and authenticates through
 * SCMServiceFactory. The result reaches EndLogin, which saves settings and opens the main form, or
 * re-enables the form with an error. Session, site and service details are shared with the rest of
 * the client through Globals and Settings.Default.
 */
using System;
using System.Reflection;
using System.Xml;
using System.Threading;
using System.ComponentModel;
using Obdeno.SCMClient.Data.views;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.Properties;

namespace Obdeno.SCMClient.Data.presenters
{
    public class LoginPresenter
    {
        private ILoginView loginView;
        private IViewLoader viewLoader;
        /// <summary>
        /// connectServerBackgroundWorker is set only when InitialiseLogin starts an automatic
        /// connect, and ProcessLogin checks it for null before waiting. loginBackgroundWorker stays
        /// null until DoLogin, and ConnectServer reports progress only when it exists.
        /// </summary>
        BackgroundWorker connectServerBackgroundWorker = null;
        BackgroundWorker loginBackgroundWorker = null;

        public LoginPresenter(ILoginView view, IViewLoader viewLoader)
        {
            this.loginView = view;
            this.viewLoader = viewLoader;
            }

        #region Public Methods

        public void InitialiseLogin()
        {
            // Set Client Version
            object[] attributes = Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyFileVersionAttribute), false);
            // The client version is the first two parts of the file version written together:
            // major 3 and minor 2 give 32, while 1 and 10 give 110. Without exactly one such
            // attribute it falls back to 900.
            if (attributes.Length == 1)
            {
                AssemblyFileVersionAttribute aV = attributes[0] as AssemblyFileVersionAttribute;
                string[] version = aV.Version.Split('.');
                Globals.WSSettings.ClientVersion = Int32.Parse(string.Format("{0}{1}", version[0], version[1]));
            }
            else
            {
                Globals.WSSettings.ClientVersion = 900;
            }

            this.loginView.Url = Settings.Default.LoginUrl;
            this.loginView.Username = Settings.Default.ScmUser;
            // The stored password is decrypted for the view, and the save-password box starts
            // ticked exactly when a stored password exists.
            this.loginView.Password = SCMClientUtilities.DecryptPassword(Settings.Default.ScmPassword);
            this.loginView.SavePassword = !String.IsNullOrEmpty(Settings.Default.ScmPassword);
            this.loginView.ShowBusy = false;
            this.loginView.StatusText = String.Empty;

            // The automatic connect starts only when all three fields are filled; it prepares the
            // server connection but does not log in.
            if (!string.IsNullOrEmpty(loginView.Url) && !string.IsNullOrEmpty(loginView.Username) && !string.IsNullOrEmpty(loginView.Password))
            {
                connectServerBackgroundWorker = new BackgroundWorker();
                connectServerBackgroundWorker.DoWork += new DoWorkEventHandler(ConnectServer_DoWork);
                connectServerBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(ConnectServer_RunWorkerCompleted);
                connectServerBackgroundWorker.RunWorkerAsync(GetWebSiteUrl(loginView.Url));
            }

            loginView.CopyrightNotice = string.Format("Copyright © {0} Obdeno. All rights reserved", DateTime.Now.Year.ToString());
        }

        public void CancelLogin()
        {
            viewLoader.CloseLoginView();
        }

        public void ShowLoginOptions()
        {
            // Only a reported change triggers SCMServiceFactory.ResetService; an unchanged dialog
            // keeps the current service.
            bool changed = viewLoader.ShowLoginOptionsDialog();
            if (changed)
            {
                SCMServiceFactory.ResetService();
            }
        }

        /// <summary>
        /// Locks the form and shows the busy state before starting the worker. Username, password
        /// and normalised URL are read here and handed over in LoginProperties, so the worker
        /// thread never reads the view.
        /// </summary>
        public void DoLogin()
        {
            string siteURL = GetWebSiteUrl(loginView.Url);

            this.loginView.FormEnabled = false;
            this.loginView.ButtonsVisible = false;
            this.loginView.ShowBusy = true;            
            this.loginView.ProgressText = "Initialising Login";

            loginBackgroundWorker = new BackgroundWorker();
            loginBackgroundWorker.WorkerReportsProgress = true;
            loginBackgroundWorker.DoWork += new DoWorkEventHandler(LoginBackgroundWorker_DoWork);
            loginBackgroundWorker.ProgressChanged += new ProgressChangedEventHandler(LoginBackgroundWorker_ProgressChanged);
            loginBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(LoginBackgroundWorker_RunWorkerCompleted);
            loginBackgroundWorker.RunWorkerAsync(new LoginProperties(loginView.Username, loginView.Password, siteURL));
        }

        #endregion

        #region BackGround Workers

        private void ConnectServer_DoWork(object sender, DoWorkEventArgs e)
        {
            ConnectServer((string)e.Argument);
        }

        /// <summary>
        /// The error string from the automatic connect is not kept; a failure shows up again when
        /// ProcessLogin calls ConnectServer itself, because SiteURL was not recorded.
        /// </summary>
        private void ConnectServer_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            Globals.Log.Info("Connect Server Background worker completed");
        }

        private void LoginBackgroundWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            LoginProperties loginProps = (LoginProperties)e.Argument;
            string user = loginProps.AdminUser;
            string password = loginProps.AdminPassword;
            string siteURL = loginProps.SiteURL;
            e.Result = ProcessLogin(user, password, siteURL);
        }

        private void LoginBackgroundWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // UserState carries the progress message; the percentage is not shown.
            this.loginView.ProgressText = (string)e.UserState;
        }

        private void LoginBackgroundWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // An exception thrown inside ProcessLogin arrives as e.Error, and reading e.Result in
            // that case would throw, so the error is logged and turned into a generic failure
            // first.
            if (e.Error != null)
            {
                Globals.Log.Error(e.Error.ToString());
                EndLogin(new LoginResult(LoginResultType.Login_Login_Error, "Login Failed"));
                return;
            }
            EndLogin((LoginResult)e.Result);
        }

        #endregion

        #region URL Methods

        private string GetWebSiteUrl(string siteUrl)
        {
            string webSiteUrl = string.Empty;
            if (!string.IsNullOrEmpty(siteUrl))
            {
                if (!siteUrl.ToLower().StartsWith("http"))
                {
                    webSiteUrl = "http://" + siteUrl;
                }
                else
                {
                    webSiteUrl = siteUrl;
                }
            }
            return webSiteUrl;
        }

        /// <summary>
        /// Builds the service-detail address by dropping one trailing slash and appending the admin
        /// detail path, then the site's own host name and a slash. The URL must be absolute, since
        /// new Uri throws on a relative one; null or empty is returned unchanged.
        /// </summary>
        private string GetSCMDetailUrl(string siteUrl)
        {
            if (!string.IsNullOrEmpty(siteUrl))
            {
                if (siteUrl.Substring(siteUrl.Length - 1, 1) == "/")
                {
                    siteUrl = siteUrl.Substring(0, siteUrl.Length - 1);
                }

                string hostName = new Uri(siteUrl).Host;
                siteUrl = string.Format("{0}/admin/securearea/secureareaservice.svc/SCMDetail/{1}/", siteUrl, hostName);
            }
            return siteUrl;
        }

        #endregion

        #region SCM Methods

        /// <summary>
        /// Runs on the login worker thread and returns a LoginResult instead of throwing for
        /// expected failures. The reported percentages arrive as 0, then 25, 30 and 40 from
        /// ConnectServer when it does work, then 20 and 50.
        /// </summary>
        private LoginResult ProcessLogin(string user, string password, string siteURL)
        {
            // Get the information for the URL
            loginBackgroundWorker.ReportProgress(0, "Connecting to server");

            // Wait for connect server to finish
            if (connectServerBackgroundWorker != null)
            {
                // Polls once a second until the automatic connect finishes, so the two workers
                // never run ConnectServer at once; if that connect succeeded, the next
                // ConnectServer call sees the same SiteURL and returns at once.
                while (connectServerBackgroundWorker.IsBusy)
                {
                    Thread.Sleep(1000);
                }
            }

            string connectError = ConnectServer(siteURL);

            // This step is reported before the connect error is checked, so the view shows it even
            // when connecting failed.
            loginBackgroundWorker.ReportProgress(20, "Server connection established");

            if (connectError.Length > 0)
            {
                return new LoginResult(LoginResultType.Login_URL_Error, connectError);
            }
            
            // Do the login to the website
            loginBackgroundWorker.ReportProgress(50, "Authenticating Login Details");
            XmlNode loginResponse = null;
            try
            {
                loginResponse = SCMServiceFactory.WebService.Login(Globals.WSSettings, user, password);
            }
            catch (Exception e)
            {
                Globals.Log.Error("***Login Error");
                Globals.Log.Error(e.Message);
                if (e.InnerException != null)
                {
                    Globals.Log.Error(e.InnerException.Message);
                }
                // Service exceptions are classified by message text: "Certificate" and "Update
                // Required" give specific results, and anything else gives a generic failure with
                // the details only in the log.
                if (e.Message.Contains("Certificate"))
                {
                    return new LoginResult(LoginResultType.Login_Login_Error,
                                           "The Certificate does not seem to be installed.");
                }
                if (e.Message.Contains("Update Required"))
                {
                    return new LoginResult(LoginResultType.Login_Version_Error, e.Message);
                }
                return new LoginResult(LoginResultType.Login_Login_Error, "Login Failed");
            }

            XmlNode loginNode = loginResponse.SelectSingleNode("/Login");
            // Success needs a /Login value that is non-empty and not "False"; that value becomes
            // the session ID used by later service calls and by Logout.
            if (loginNode != null && !string.IsNullOrEmpty(loginNode.InnerText) && loginNode.InnerText != "False")
            {
                Globals.WSSettings.SessionID = loginNode.InnerText;
                
                // Save Login Details
                Settings.Default.ScmUser = user;
                // User and encrypted password are saved here whatever the save-password choice;
                // EndLogin runs afterwards and clears the password when that choice is off, so the
                // final stored value follows the view.
                Settings.Default.ScmPassword = SCMClientUtilities.EncryptPassword(password);
                Settings.Default.Save();
                
                XmlNode version = loginResponse.SelectSingleNode("/Version");
                // Optional response values: a missing Version gives 0, and the two feature flags
                // are true only for the exact text "True".
                Globals.IConfig.SecureAreaVersion = version != null ? Convert.ToInt32(version.InnerText) : 0;
                Globals.Log.InfoFormat("SecureArea Version: {0}", Globals.IConfig.SecureAreaVersion.ToString());
 
                XmlNode bankLinkEnabled = loginResponse.SelectSingleNode("/BankLinkEnabled");
                Globals.IConfig.BankLinkEnabled = bankLinkEnabled != null ? bankLinkEnabled.InnerText == "True" : false;
                XmlNode receiveITEnabled = loginResponse.SelectSingleNode("/ReceiveITEnabled");
                Globals.IConfig.ReceiveITEnabled = receiveITEnabled != null ? receiveITEnabled.InnerText == "True" : false;

                return new LoginResult(LoginResultType.Login_Success, String.Empty);
            }
            else
            {
                return new LoginResult(LoginResultType.Login_Login_Error, "Login Failed. The specified Username/password combination is incorrect");
            }
        }

        /// <summary>
        /// Looks up the web service for a site and tests it, returning a message for the user or an
        /// empty string. It does nothing when SiteURL already equals siteURL, and also when siteURL
        /// has 5 characters or fewer, so an empty URL returns no error.
        /// </summary>
        private string ConnectServer(string siteURL)
        {
            if (string.IsNullOrEmpty(Globals.WSSettings.SiteURL) || siteURL != Globals.WSSettings.SiteURL)
            {
                if (siteURL.Length > 5)
                {
                    XmlDocument detailFile = null;
                    string webservice = string.Empty;

                    Globals.Log.InfoFormat("Getting server Details for {0}", siteURL);

                    if (loginBackgroundWorker != null)
                    {
                        loginBackgroundWorker.ReportProgress(25, "Getting Service Details");
                    }
                    try
                    {
                        detailFile = SCMClientUtilities.InetXMLRequest(GetSCMDetailUrl(siteURL));
                        Globals.Log.InfoFormat("Server Details retrieved for {0}", siteURL);
                    }
                    catch (System.Net.WebException e)
                    {
                        Globals.Log.Error("*******************InetXMLRequest Error**********************");
                        Globals.Log.ErrorFormat("Error getting server Details for {0}", siteURL);
                        Globals.Log.Error(e.ToString());
                        return String.Format("Error connecting to website. Secure Client Manager could not access the website \"{0}\"", siteURL);
                    }

                    // Any WebException in this block, including one from Ping, maps to the service
                    // error; other exception types propagate, which in the login worker ends as
                    // "Login Failed".
                    try
                    {
                        if (detailFile != null)
                        {
                            XmlNode node = detailFile.SelectSingleNode("/xml/webservice");
                            webservice = node != null ? node.InnerText : String.Empty;

                            if (loginBackgroundWorker != null)
                            {
                                loginBackgroundWorker.ReportProgress(30, String.Format("Contacting service \"{0}\"", webservice));
                            }

                            // The service is reset only when the advertised endpoint differs from
                            // the configured one, so repeated connects to the same endpoint keep
                            // the existing service.
                            if (Globals.IConfig.SyncServiceURL != webservice)
                            {
                                Globals.Log.InfoFormat("Connect Server {0}", webservice);
                                Globals.IConfig.SyncServiceURL = webservice;
                                SCMServiceFactory.ResetService();                            
                            }

                            // Test Comms
                            SCMServiceFactory.WebService.Ping();

                            if (loginBackgroundWorker != null)
                            {
                                loginBackgroundWorker.ReportProgress(40, "Service communication established");
                            }

                            // Store the webido or site identifier
                            XmlNode siteData = detailFile.SelectSingleNode("/xml/data");
                            Globals.WSSettings.SiteData = siteData != null ? siteData.InnerText : String.Empty;

                            XmlNode data = detailFile.SelectSingleNode("/xml/sitepath");
                            Globals.WSSettings.SiteFolder = data != null ? data.InnerText : String.Empty;

                            // SiteURL is recorded last, so a failed lookup or Ping leaves it
                            // unchanged and the next call repeats the whole connect.
                            if (Globals.WSSettings.SiteURL != siteURL)
                            {
                                Globals.WSSettings.SiteURL = siteURL;
                            }
                        }
                    }
                    catch (System.Net.WebException)
                    {
                        return String.Format("Error connecting to web service. Secure Client Manager could not access the web service \"{0}\"", webservice);
                    }
                }
            }

            return string.Empty;
        }

        #endregion

        #region End Login

        /// <summary>
        /// Called from RunWorkerCompleted, which BackgroundWorker raises on the starting thread's
        /// synchronization context, so the view updates here happen on that thread.
        /// </summary>
        private void EndLogin(LoginResult result)
        {
            if (result.Result == LoginResultType.Login_Success)
            {
                // Save URL on success
                this.loginView.ProgressText = "Login successful";
                // On success the URL and user are persisted, and the password only when
                // SavePassword is set; otherwise the stored password is cleared, which also leaves
                // the box unticked on the next start.
                Settings.Default.LoginUrl = loginView.Url;
                Settings.Default.ScmUser = this.loginView.Username;
                if (this.loginView.SavePassword)
                {
                    Settings.Default.ScmPassword = SCMClientUtilities.EncryptPassword(this.loginView.Password);
                }
                else
                {
                    Settings.Default.ScmPassword = String.Empty;
                }
                Settings.Default.Save();

                viewLoader.LoadMainFormView();
                viewLoader.CloseLoginView();
            }
            else
            {
                // On failure the form and buttons come back so the user can edit the details and
                // retry.
                this.loginView.StatusText = String.Format("Login error: {0}", result.Message);
                this.loginView.FormEnabled = true;
                this.loginView.ButtonsVisible = true;
                this.loginView.ShowBusy = false;
            }        
        }

        #endregion
    }
}
