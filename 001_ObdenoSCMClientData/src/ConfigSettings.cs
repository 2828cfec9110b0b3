/*
 * Runs a one-time migration of settings from an older client's executable configuration into the
 * generated settings and the shared application settings. The SettingsImported flag in the
 * application settings gates it. When an old executable is found, the flag is set and saved only
 * after that executable and its config have been deleted, so a delete that throws leaves the
 * migration to run again on the next call.
 */
using System;
using System.IO;
using Microsoft.Win32;
using System.Configuration;


namespace Obdeno.SCMClient.Data
{
	public class ConfigSettings
	{
		public void ImportOldSettings()
		{
			if (!Globals.AppSettings.SettingsImported)
			{
				string scmExe = @"C:\Program Files\Obdeno\Secure Client Manager\WebXOffice.exe";
				if (!File.Exists(scmExe))
				{
					// When the executable is not at the default install path, the registry
					// ProgPath value supplies its folder; if neither location holds the file,
					// nothing is imported but the flag is still set.
					RegistryKey rKey = Registry.LocalMachine.OpenSubKey(@"Software\Obdeno\WebXOffice");
					if (rKey != null)
					{
						object sPath = rKey.GetValue(@"ProgPath");
						if (sPath != null)
						{
							scmExe = Path.Combine(sPath.ToString(), "WebXOffice.exe");
						}
					}
				}
				if (File.Exists(scmExe))
				{
					try
					{
						Configuration config = ConfigurationManager.OpenExeConfiguration(scmExe );
						Obdeno.SCMClient.Data.Properties.Settings.Default.LoginUrl = GetAppSettingsValue(config, "url");
						Obdeno.SCMClient.Data.Properties.Settings.Default.ScmUser = GetAppSettingsValue(config, "WebServiceUser");
						string useProxy = GetAppSettingsValue(config, "UseProxy");
						// Missing keys come back as empty strings and map to defaults; a value
						// that bool.Parse or int.Parse rejects throws, is logged below, and leaves
						// the fields assigned before it already changed.
						if (string.IsNullOrEmpty(useProxy))
						{
							Globals.AppSettings.UseProxy = false;
						}
						else
						{
							Globals.AppSettings.UseProxy = bool.Parse(useProxy);
						}
						Globals.AppSettings.ProxyHost = GetAppSettingsValue(config, "ProxyHost");
						string proxyPort = GetAppSettingsValue(config, "ProxyPort");
						if (string.IsNullOrEmpty(proxyPort))
						{
							Globals.AppSettings.ProxyPort = 0;
						}
						else
						{
							Globals.AppSettings.ProxyPort = int.Parse(proxyPort);
						}
						Globals.AppSettings.ProxyUsername = GetAppSettingsValue(config, "ProxyUsername");
						Globals.AppSettings.ProxyPassword = GetAppSettingsValue(config, "ProxyPassword");
						string disableKeepAlives = GetAppSettingsValue(config, "DisableKeepAlives");
						if (string.IsNullOrEmpty(disableKeepAlives))
						{
							Globals.AppSettings.DisableKeepAlives = false;
						}
						else
						{
							Globals.AppSettings.DisableKeepAlives = bool.Parse(disableKeepAlives);
						}
					}
					catch (Exception ex)
					{
						Globals.Log.Error("Failed to import old SCM settings", ex);
					}
					//delete the old scm file to avoid it resetting the http URL on future executions
					File.Delete(scmExe);
					File.Delete(string.Format("{0}.config", scmExe));
				}
				Obdeno.SCMClient.Data.Properties.Settings.Default.Save();
				Globals.AppSettings.LastSoftwareUpdate = DateTime.Now;
				Globals.AppSettings.SettingsImported = true;
				Globals.AppSettings.Save();
			}
		}
		/// <summary>
		/// Returns an empty string rather than null when the key is absent, so callers can test the
		/// result with string.IsNullOrEmpty.
		/// </summary>
		private string GetAppSettingsValue(Configuration config, string key)
		{
			KeyValueConfigurationElement setting = config.AppSettings.Settings[key];
			string value = string.Empty;
			if (setting != null)
			{
				value = setting.Value;
			}
			return value;
		}
	}
}
