/*
 * Keeps application-wide proxy, keep-alive and import-state settings as XML in one file under the
 * common application data folder. Load returns a default object when the file is missing or cannot
 * be deserialized. Save writes the whole object back and retries while the file cannot be written.
 */
using System;
using System.IO;
using System.Xml.Serialization;

namespace Obdeno.SCMClient.Data
{
	public class ApplicationSettings
	{
		/// <summary>
		/// The path is the same for every user, so all users of the machine share one settings
		/// file.
		/// </summary>
		private static string filePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), @"Obdeno\Secure Client Manager\SCM-app.config");

		public ApplicationSettings()
		{
			SettingsImported = false;
		}

		public static ApplicationSettings Load()
		{
			ApplicationSettings settings = new ApplicationSettings();
			if (File.Exists(filePath))
			{
				XmlSerializer serializer = new XmlSerializer(settings.GetType());
				using (StreamReader reader = new StreamReader(filePath))
				{
					try
					{
						// Any read or parse failure keeps the fresh default object, so a corrupt
						// file is ignored until the next Save overwrites it.
						settings = (ApplicationSettings)serializer.Deserialize(reader);
					}
					catch
					{
						//if error. pretend it didn't exist.
					}
					reader.Close();
				}
			}
			return settings;
		}

		public bool SettingsImported
		{
			get;
			set;
		}

		public bool UseProxy
		{
			get;
			set;
		}

		public string ProxyHost
		{
			get;
			set;
		}

		public int ProxyPort
		{
			get;
			set;
		}

		public string ProxyUsername
		{
			get;
			set;
		}

		public string ProxyPassword
		{
			get;
			set;
		}

		public bool DisableKeepAlives
		{
			get;
			set;
		}

		public DateTime LastSoftwareUpdate
		{
			get;
			set;
		}

		public void Save()
		{
			XmlSerializer serializer = new XmlSerializer(GetType());

			lock (this)
			{
				bool saved = false;
				int retries = 0;
				int maxRetries = 10;
				while (!saved && retries <= maxRetries)
				{
					try
					{
						if (!Directory.Exists(Path.GetDirectoryName(filePath)))
						{
							Directory.CreateDirectory(Path.GetDirectoryName(filePath));
						}
						using (StreamWriter writer = new StreamWriter(filePath))
						{
							serializer.Serialize(writer, this);
							writer.Close();
						}
						saved = true;
					}
					catch
					{
						// Each failure increments retries and sleeps 3 seconds, and the tenth
						// failure rethrows, so at most ten attempts are made with up to 27 seconds
						// of waiting.
						retries++;
						if (retries == maxRetries)
						{
							throw;
						}
						else
						{
							System.Threading.Thread.Sleep(3000);
						}
					}
				}
			}
		}
	}
}
