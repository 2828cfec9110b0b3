/*
 * Holds a web space's name, counts and folder list, and sorts web spaces by name.
 */
using System;
using System.Collections.Generic;

namespace Obdeno.SCMClient.Data.entities
{
	public class WebSpace : IComparable
	{
		private List<WebSpaceFolder> folders;

		public WebSpace()
		{
			folders = new List<WebSpaceFolder>();
		}

		/// <summary>
		/// This constructor starts with an empty folder list.
		/// </summary>
		public WebSpace(int webspaceId, string webspaceName, int files, int size, int logins)
			: this()
		{
			ID = webspaceId;
			Name = webspaceName;
			Files = files;
			Size = size;
			Logins = logins;
		}

		public int ID
		{
			get;
			set;
		}

		public string Name
		{
			get;
			set;
		}

		public int Logins
		{
			get;
			set;
		}

		public long Files
		{
			get;
			set;
		}

		public double Size
		{
			get;
			set;
		}

		/// <summary>
		/// Returns the live list, so callers add and remove folders on this object directly.
		/// </summary>
		public System.Collections.Generic.IList<WebSpaceFolder> Folders
		{
			get { return folders; }
		}

		/// <summary>
		/// Uses culture-sensitive string comparison; comparing with a non-WebSpace object throws
		/// InvalidCastException, and a null Name on this instance throws.
		/// </summary>
		public int CompareTo(object obj)
		{
			WebSpace w = (WebSpace)obj;
			return Name.CompareTo(w.Name);
		}
	}
}
