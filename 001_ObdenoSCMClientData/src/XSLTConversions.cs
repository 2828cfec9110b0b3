using System;
using System.Globalization;
using System.Xml;

namespace Obdeno.SCMClient.Data
{
	/// <summary>
	/// Extension functions of Resources/QueueEntry.xslt, bound to the namespace urn:obdeno-xslt-tools.
	/// </summary>
	public class XSLTConversions
	{
		/// <summary>
		/// A date as the queue entry holds it, in XML dateTime form; empty when it is no date.
		/// </summary>
		public string ToXmlDateTime(string value)
		{
			DateTime date;
			if (!DateTime.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.RoundtripKind, out date))
			{
				return string.Empty;
			}
			return XmlConvert.ToString(date, XmlDateTimeSerializationMode.RoundtripKind);
		}
	}
}
