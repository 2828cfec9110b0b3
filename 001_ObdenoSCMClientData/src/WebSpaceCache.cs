using System;
using System.Collections.Generic;
using System.Data;
using Obdeno.SCMClient.Data.entities;

namespace Obdeno.SCMClient.Data
{
	/// <summary>
	/// The secure areas with their folder trees and the site's disk figures, read from GetWebSpaces on
	/// first use and kept until Clear.
	/// </summary>
	public class WebSpaceCache
	{
		private List<WebSpace> webSpaces;
		private int diskSpacePlanned;
		private double totalDiskSpaceUsed;

		/// <summary>
		/// Areas sorted by name.
		/// </summary>
		public List<WebSpace> WebSpaces
		{
			get { Load(); return webSpaces; }
		}

		/// <summary>
		/// Disk space of the plan in MB.
		/// </summary>
		public int DiskSpacePlanned
		{
			get { Load(); return diskSpacePlanned; }
		}

		/// <summary>
		/// Disk space used by the site's files in MB.
		/// </summary>
		public double TotalDiskSpaceUsed
		{
			get { Load(); return totalDiskSpaceUsed; }
		}

		public void Clear()
		{
			webSpaces = null;
		}

		public WebSpace GetWebspaceByID(int webSpaceId)
		{
			return WebSpaces.Find(w => w.ID == webSpaceId);
		}

		public WebSpaceFolder GetFolderByID(int webSpaceId, int folderId)
		{
			WebSpace webSpace = GetWebspaceByID(webSpaceId);
			return webSpace == null ? null : FindFolder(webSpace.Folders, folderId);
		}

		private static WebSpaceFolder FindFolder(IList<WebSpaceFolder> folders, int folderId)
		{
			// An area made with the five-argument WebSpace constructor has no folder list.
			if (folders == null)
			{
				return null;
			}
			foreach (WebSpaceFolder folder in folders)
			{
				WebSpaceFolder found = folder.ID == folderId ? folder : FindFolder(folder.Folders, folderId);
				if (found != null)
				{
					return found;
				}
			}
			return null;
		}

		/// <summary>
		/// Tables "webspace" (id, web_space_name, fileCount, fileSize, logins), "category" (id,
		/// catname, SecureAreaID, ParentCategoryID; 0 is an area's top level) and "sitedata"
		/// (DiskSpace in MB, sitefilessize in bytes).
		/// </summary>
		private void Load()
		{
			if (webSpaces != null)
			{
				return;
			}
			DataSet data = SCMServiceFactory.WebService.GetWebSpaces(Globals.WSSettings);
			List<WebSpace> areas = new List<WebSpace>();
			DataTable areaTable = data.Tables["webspace"];
			DataTable folderTable = data.Tables["category"];
			DataTable siteTable = data.Tables["sitedata"];
			if (areaTable != null && folderTable != null)
			{
				foreach (DataRow row in areaTable.Rows)
				{
					WebSpace area = new WebSpace();
					area.ID = Convert.ToInt32(row["id"]);
					area.Name = row["web_space_name"].ToString();
					area.Files = Convert.ToInt64(row["fileCount"]);
					area.Size = Convert.ToDouble(row["fileSize"]);
					area.Logins = Convert.ToInt32(row["logins"]);
					AddFolders(area.Folders, folderTable, area.ID, 0);
					areas.Add(area);
				}
			}
			if (siteTable != null && siteTable.Rows.Count > 0)
			{
				diskSpacePlanned = Convert.ToInt32(siteTable.Rows[0]["DiskSpace"]);
				totalDiskSpaceUsed = Convert.ToInt64(siteTable.Rows[0]["sitefilessize"]) / (1024.0 * 1024.0);
			}
			areas.Sort();
			webSpaces = areas;
		}

		private static void AddFolders(IList<WebSpaceFolder> folders, DataTable folderTable, int secureAreaId, int parentFolderId)
		{
			foreach (DataRow row in folderTable.Select(string.Format("SecureAreaID = {0} and ParentCategoryID = {1}", secureAreaId, parentFolderId), "catname ASC"))
			{
				WebSpaceFolder folder = new WebSpaceFolder(Convert.ToInt32(row["id"]), row["catname"].ToString(), secureAreaId);
				AddFolders(folder.Folders, folderTable, secureAreaId, folder.ID);
				folders.Add(folder);
			}
		}
	}
}
