// Stand-in for Mueller.Wddx (the WDDX library the SCM client uses), which no package registry
// serves: writes a value as a WDDX 1.0 packet.
using System;
using System.Collections;
using System.Data;
using System.Globalization;
using System.IO;
using System.Xml;

namespace Mueller.Wddx
{
	/// <summary>
	/// Writes a value as a WDDX packet: IDictionary as struct, DataTable as recordset, IList as array,
	/// numbers, booleans, dates, null and DBNull; anything else as its text.
	/// </summary>
	public class WddxSerializer
	{
		public string Serialize(object value)
		{
			StringWriter text = new StringWriter(CultureInfo.InvariantCulture);
			XmlWriterSettings settings = new XmlWriterSettings();
			settings.OmitXmlDeclaration = true;
			using (XmlWriter writer = XmlWriter.Create(text, settings))
			{
				writer.WriteStartElement("wddxPacket");
				writer.WriteAttributeString("version", "1.0");
				writer.WriteElementString("header", string.Empty);
				writer.WriteStartElement("data");
				WriteValue(writer, value);
				writer.WriteEndElement();
				writer.WriteEndElement();
			}
			return text.ToString();
		}

		private static void WriteValue(XmlWriter writer, object value)
		{
			if (value == null || value is DBNull)
			{
				writer.WriteElementString("null", string.Empty);
			}
			else if (value is bool)
			{
				writer.WriteStartElement("boolean");
				writer.WriteAttributeString("value", (bool)value ? "true" : "false");
				writer.WriteEndElement();
			}
			else if (value is DateTime)
			{
				writer.WriteElementString("dateTime", ((DateTime)value).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture));
			}
			else if (value is string || value is char || value is Guid)
			{
				WriteString(writer, value.ToString());
			}
			else if (value is IConvertible && ((IConvertible)value).GetTypeCode() >= TypeCode.SByte && ((IConvertible)value).GetTypeCode() <= TypeCode.Decimal)
			{
				writer.WriteElementString("number", Convert.ToString(value, CultureInfo.InvariantCulture));
			}
			else if (value is DataTable)
			{
				WriteRecordset(writer, (DataTable)value);
			}
			else if (value is IDictionary)
			{
				writer.WriteStartElement("struct");
				foreach (DictionaryEntry entry in (IDictionary)value)
				{
					writer.WriteStartElement("var");
					writer.WriteAttributeString("name", entry.Key.ToString());
					WriteValue(writer, entry.Value);
					writer.WriteEndElement();
				}
				writer.WriteEndElement();
			}
			else if (value is IList)
			{
				IList list = (IList)value;
				writer.WriteStartElement("array");
				writer.WriteAttributeString("length", list.Count.ToString(CultureInfo.InvariantCulture));
				foreach (object item in list)
				{
					WriteValue(writer, item);
				}
				writer.WriteEndElement();
			}
			else
			{
				WriteString(writer, value.ToString());
			}
		}

		/// <summary>
		/// Column by column: each field holds one value per row.
		/// </summary>
		private static void WriteRecordset(XmlWriter writer, DataTable table)
		{
			string[] names = new string[table.Columns.Count];
			for (int i = 0; i < names.Length; i++)
			{
				names[i] = table.Columns[i].ColumnName;
			}
			writer.WriteStartElement("recordset");
			writer.WriteAttributeString("rowCount", table.Rows.Count.ToString(CultureInfo.InvariantCulture));
			writer.WriteAttributeString("fieldNames", string.Join(",", names));
			foreach (DataColumn column in table.Columns)
			{
				writer.WriteStartElement("field");
				writer.WriteAttributeString("name", column.ColumnName);
				foreach (DataRow row in table.Rows)
				{
					WriteValue(writer, row[column]);
				}
				writer.WriteEndElement();
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Control characters, which XML text cannot hold, go as char elements with their hex code.
		/// </summary>
		private static void WriteString(XmlWriter writer, string value)
		{
			writer.WriteStartElement("string");
			int start = 0;
			for (int i = 0; i < value.Length; i++)
			{
				if (value[i] < ' ' && value[i] != '\t' && value[i] != '\n' && value[i] != '\r')
				{
					writer.WriteString(value.Substring(start, i - start));
					writer.WriteStartElement("char");
					writer.WriteAttributeString("code", ((int)value[i]).ToString("X2", CultureInfo.InvariantCulture));
					writer.WriteEndElement();
					start = i + 1;
				}
			}
			writer.WriteString(value.Substring(start));
			writer.WriteEndElement();
		}
	}
}
