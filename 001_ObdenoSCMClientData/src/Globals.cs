/*
 * Lazily creates and caches one shared instance of each settings store, the logger and the web
 * space cache in static fields, on the first read of each property. Application and network
 * settings are read from their files only on that first read, so later changes to the files are
 * not seen by this process. Changes made through these objects reach disk only through their Save
 * methods. Network settings take their file path from the registry settings.
 */
using Obdeno.SCMClient.Data.SCMService;

namespace Obdeno.SCMClient.Data
{
	public class Globals
	{
		private static log4net.ILog logger;
		private static WebServiceSettings webServiceSettings;
		private static InternetSettings internetSettings;
		private static WebSpaceCache myWebspaceCache;
		private static ApplicationSettings scmAppSettings;
		private static RegistrySettings scmRegSettings;
		private static NetworkSettings scmNetworkSettings;

		public static ApplicationSettings AppSettings
		{
			get
			{
				if (scmAppSettings == null)
				{
					scmAppSettings = ApplicationSettings.Load();
				}
				return scmAppSettings;
			}
		}
		public static RegistrySettings RegistrySettings
		{
			get
			{
				if (scmRegSettings == null)
				{
					scmRegSettings = new RegistrySettings();
				}
				return scmRegSettings;
			}
		}
		public static NetworkSettings NetworkSettings
		{
			get
			{
				if (scmNetworkSettings == null)
				{
					scmNetworkSettings = Obdeno.SCMClient.Data.NetworkSettings.Load();
				}
				return scmNetworkSettings;
			}
		}

		internal static WebServiceSettings WSSettings
		{
			get
			{
				if (webServiceSettings == null)
				{
					webServiceSettings = new WebServiceSettings();
				}
				return webServiceSettings;
			}
		}

		internal static InternetSettings IConfig
		{
			get
			{
				if (internetSettings == null)
				{
					internetSettings = new InternetSettings();
				}
				return internetSettings;
			}
		}

		internal static log4net.ILog Log
		{
			get
			{
				if (logger == null)
				{
					// The logger comes from a shared utility and is kept in the static field for
					// later calls.
					logger = SCMClientUtilities.GetLogger();
				}
				return logger;
			}
		}

		internal static WebSpaceCache MyWebspaceCache
		{
			get
			{
				if (myWebspaceCache == null)
				{
					myWebspaceCache = new WebSpaceCache();
				}
				return myWebspaceCache;
			}
		}
	}
}
