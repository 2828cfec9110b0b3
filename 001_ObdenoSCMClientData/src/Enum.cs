/*
 * Generic helper that parses a string into the given enum type; the two-argument overload returns
 * the default on null, empty or unparsable input.
 */
using System;

namespace Obdeno.SCMClient.Data
{
	public class Enum<type>
	{
		public static type Parse(string value)
		{
			return (type)Enum.Parse(typeof(type), value);
		}

		public static type Parse(string value, type defaultValue)
		{
			try
			{
				return !String.IsNullOrEmpty(value) ? Parse(value) : defaultValue;
			}
			catch
			{
				return defaultValue;
			}
		}
	}
}
