/*
 * Stores the time of the last web check as XML in a file inside the data folder named in the
 * registry. It uses the same scheme as the application settings: load with defaults on any error,
 * and save with up to ten attempts.
 */
using System;
using System.IO;
using System.Xml.Serialization;

namespace Obdeno.SCMClient.Data
{
	public class NetworkSettings
	{
		/// <summary>
		/// Evaluated once, on first use of the type, from the registry DataPath value, so a later
		/// change to QueueLocation does not move this file.
		/// </summary>
		private static string filePath = Path.Combine(Globals.RegistrySettings.QueueLocation, "SCM-net.config" );

		public NetworkSettings()
		{
			// LastWebCheck starts one day in the past, which is the value used whenever no saved
			// file can be read.
			LastWebCheck = DateTime.Now.AddDays(-1);
		}

		public static NetworkSettings Load()
		{
			NetworkSettings settings = new NetworkSettings();
			if (File.Exists(filePath))
			{
				XmlSerializer serializer = new XmlSerializer(settings.GetType());
				using (StreamReader reader = new StreamReader(filePath))
				{
					try
					{
						settings = (NetworkSettings)serializer.Deserialize(reader);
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

		public DateTime LastWebCheck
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
