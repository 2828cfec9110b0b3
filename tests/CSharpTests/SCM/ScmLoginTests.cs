/*
 * Checks the login and login-options presenters against the shared fixture's server. A successful
 * login from a bare host address saves the user, the encrypted password and the URL, and
 * InitialiseLogin reads them back. The options dialog shows the queue folder from the registry and
 * saves proxy settings. Failures to connect, an unusable address, wrong credentials and an
 * outdated client each end the login with their own status text, read from the view that
 * ScmFixture.Login returns.
 */
using System;
using System.Linq;
using Obdeno.SCMClient.Data;
using Obdeno.SCMClient.Data.presenters;
using Obdeno.SCMClient.Data.Properties;
using Obdeno.SCMClient.Data.views;
using Xunit;

namespace CSharpTests.SCM
{
    [Collection("SCM")]
    public class ScmLoginTests
    {
        readonly ScmFixture fx;
        public ScmLoginTests(ScmFixture fx) { this.fx = fx; }

        [Fact]
        public void LogIn_FindsTheServicePingsLogsInAndSavesTheSettings()
        {
            // The host is passed without its scheme, so the presenter itself must find the
            // service.
            LoginView view = ScmFixture.Login(fx.Server.SiteUrl.Substring("http://".Length), "admin", "secret");
            Assert.Equal("Login successful", view.ProgressText);
            Assert.Equal("admin", Settings.Default.ScmUser);
            Assert.Equal("secret", SCMClientUtilities.DecryptPassword(Settings.Default.ScmPassword));
            Assert.Equal(view.Url, Settings.Default.LoginUrl);
            var again = new LoginView();
            // A fresh view and presenter read the saved settings back.
            new LoginPresenter(again, new Loader()).InitialiseLogin();
            Assert.Equal(new object[] { view.Url, "admin", "secret", true }, new object[] { again.Url, again.Username, again.Password, again.SavePassword });
        }

        class OptionsView : Dialog, ILoginOptionsView
        {
            public event EventHandler UseProxyCheckChanged;
            public event EventHandler SaveClicked;
            /// <summary>
            /// Save and CheckProxy raise the events the presenter subscribes to in its constructor,
            /// as the form's clicks would.
            /// </summary>
            public void Save() { SaveClicked(this, EventArgs.Empty); }
            public void CheckProxy(bool on) { UseProxy = on; UseProxyCheckChanged(this, EventArgs.Empty); }
            public string QueueLocation { get; set; }
            public bool UseProxy { get; set; }
            public bool ProxySettingsEnabled { get; set; }
            public string ProxyHost { get; set; }
            public int ProxyPort { get; set; }
            public string ProxyUsername { get; set; }
            public string ProxyPassword { get; set; }
            public bool DisableHttpKeepalives { get; set; }
        }

        [Fact]
        public void LoginOptions_ShowTheQueueFolderAndSaveTheProxySettings()
        {
            var view = new OptionsView();
            new LoginOptionsPresenter(view);
            // The queue location is the DataPath the fixture wrote to the registry.
            Assert.Equal(fx.Data, view.QueueLocation);
            view.CheckProxy(true);
            Assert.True(view.ProxySettingsEnabled);
            view.ProxyHost = "http://127.0.0.1";
            view.ProxyPort = 3128;
            view.ProxyPassword = "pw";
            view.Save();
            Assert.Null(view.Error);
            // Loading the settings again shows the port was stored, not only held in memory.
            Assert.Equal(3128, ApplicationSettings.Load().ProxyPort);
            Assert.Equal("pw", SCMClientUtilities.DecryptPassword(Globals.AppSettings.ProxyPassword));
            view.CheckProxy(false);
            view.Save();
            Assert.False(ApplicationSettings.Load().UseProxy);
        }

        [Fact]
        public void LogIn_ErrorsAreMappedToTheirMessages()
        {
            // A port that is free has nothing listening on it, so the connection fails.
            Assert.StartsWith("Login error: Error connecting to website", ScmFixture.Login("127.0.0.1:" + SCMServiceStandIn.ScmServer.FreePort(), "admin", "secret").StatusText);
            // A site address that is no URL fails outside the web calls and still ends the login.
            Assert.Equal("Login error: Login Failed", ScmFixture.Login("bad host", "admin", "secret").StatusText);
            Assert.Equal("Login error: Login Failed. The specified Username/password combination is incorrect", ScmFixture.Login(fx.Server.SiteUrl, "admin", "wrong").StatusText);
            // The required version is raised above the client's; the finally block restores it so
            // later logins on the shared fixture succeed.
            fx.Service.MinClientVersion = 99;
            try
            {
                Assert.Contains("Update Required", ScmFixture.Login(fx.Server.SiteUrl, "admin", "secret").StatusText);
            }
            finally
            {
                fx.Service.MinClientVersion = 0;
            }
        }
    }
}
