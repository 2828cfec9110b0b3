/*
 * Reads and writes the data-folder path in the local machine registry hive, caching the value once
 * it has been read.
 */
using System;
using Microsoft.Win32;

namespace Obdeno.SCMClient.Data
{
	public class RegistrySettings
	{
		private string queueLocation;


		public RegistrySettings()
		{
		}
		public string QueueLocation
		{
			get
			{
				// An empty or missing value is never cached, so each read goes back to the
				// registry until a value is found.
				if (string.IsNullOrEmpty(queueLocation))
				{
					queueLocation = GetKeyValueString(@"Software\Obdeno\WebXOffice", "DataPath");
				}
				return queueLocation;
			}
			set
			{
				// The setter writes the value under two subkeys before updating the cache, so code
				// reading either subkey sees it.
				SetKeyValueString(@"Software\Obdeno\WebXOffice", "DataPath", value);
				SetKeyValueString(@"Software\WebXOffice", "DataPath", value); //olden days
				queueLocation = value;
			}
		}

		private string GetKeyValueString(string subKey, string keyName)
		{
			RegistryKey rKey = Registry.LocalMachine.OpenSubKey(subKey);
			if (rKey != null)
			{
				// A present key without the value makes GetValue return null, which is returned
				// as null here.
				return rKey.GetValue(keyName)?.ToString();
			}
			return null;
		}

		private void SetKeyValueString(string subKey, string keyName, string keyValue)
		{
			// Opening with write access is needed for SetValue; a missing subkey is created and
			// then reopened writable.
			RegistryKey rKey = Registry.LocalMachine.OpenSubKey(subKey, true);
			if (rKey == null)
			{
				Registry.LocalMachine.CreateSubKey(subKey);
				rKey = Registry.LocalMachine.OpenSubKey(subKey, true);
			}
			rKey.SetValue(keyName, keyValue, RegistryValueKind.String);
		}
	}
}
