using System;
using System.Xml;


namespace Obdeno.SCMClient.Data
{
	/// <summary>
	/// This contains some data about the result of an init download task.
	/// Indicates whether the current, local version is up-to-date, and thus
	/// no download is necessary. If not, includes the size of the file to
	/// be downloaded.
	/// </summary>
	public class InitDownloadResult
	{
		private InitDownloadStatus status;
		private long fileSize;
		private string filePath;

		/// <summary>
		/// Status must parse as an integer, and a missing element throws. The cast accepts integers
		/// that match no defined status. The leading slash makes each path start at the document
		/// root.
		/// </summary>
		public InitDownloadResult(XmlNode resultsXML)
		{
			// search for the elements with XPATH
			this.status = (InitDownloadStatus) Int32.Parse(resultsXML.SelectSingleNode("/Status").InnerText);

			// For invalidFile, Bytes and Path are not read, so FileSize stays 0 and FilePath null.
			if(this.status != InitDownloadStatus.invalidFile) 
			{
				this.fileSize = Int64.Parse(resultsXML.SelectSingleNode("/Bytes").InnerText);
				this.filePath = resultsXML.SelectSingleNode("/Path").InnerText;
			}
		}

		public InitDownloadStatus Status
		{
			get { return this.status; }
			set { this.status = value; }
		}

		public long FileSize
		{
			get { return this.fileSize; }
			set { this.fileSize = value; }
		}

		public string FilePath
		{
			get { return this.filePath; }
			set { this.filePath = value; }
		}

	}

	/// <summary>
	/// This contains some data about the result of an init upload task.
	/// Indicates whether the upload task should be aborted, or whether a
	/// a check-in should be attempted. Also contains the hash, if a merge
	/// is needed.
	/// </summary>
	public class InitUploadResult
	{
		private InitUploadStatus status;
		private long fileSize;
		private string fileHash;

		public InitUploadResult(XmlNode resultsXML)
		{
			// search for the elements with XPATH
			this.status = (InitUploadStatus) Int32.Parse(resultsXML.SelectSingleNode("/Status").InnerText);

			// Only fileExists carries Bytes and Hash; other statuses leave FileSize 0 and FileHash
			// null.
			if(this.status == InitUploadStatus.fileExists)
			{
				//If the file already exists on the system, get the size and hash as well
				this.fileSize = Int64.Parse(resultsXML.SelectSingleNode("/Bytes").InnerText);
				this.fileHash = resultsXML.SelectSingleNode("/Hash").InnerText;
			}
		}

		public InitUploadStatus Status
		{
			get { return this.status; }
			set { this.status = value; }
		}

		public long FileSize
		{
			get { return this.fileSize; }
			set { this.fileSize = value; }
		}

		public string FileHash
		{
			get { return this.fileHash; }
			set { this.fileHash = value; }
		}
	}
}
