/*
 * Runs file transfers on a background worker thread. It drains a queue of sync items and uploads
 * or downloads each one in chunks through the web service, then compares hashes and commits or
 * aborts the transfer on the server. Per-file counters (sent bytes, iterations, retries) live in
 * fields that each transfer resets, while the chunk size and the running byte total carry over
 * from file to file. Progress reaches the UI as copies of one shared progress object. After the
 * queue is drained, the uploaded items are announced in one notification call.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.ComponentModel;
using System.Threading;
using Obdeno.SCMClient.Data.SCMService;

namespace Obdeno.SCMClient.Data
{
	public class SyncWorkerUpload : BackgroundWorker
	{
		private SyncTransferProgress progress;

		private bool autoSetChunkSize = true;
		/// <summary>
		/// Total size of the files finished in this run, reported as CompleteSentBytes.
		/// </summary>
		private long completeFileBytes;
		private string localFileHash;
		private string localFilePath;
		private int numRetries = 0;
		private int numIterations = 0;
		private DateTime startTime;
		/// <summary>
		/// Byte offset of the current transfer: it is both the next chunk's position on the server
		/// and the length given when hashing the local file.
		/// </summary>
		private long sentBytes = 0;

		/// <summary>
		/// Number of timed loop passes used to size chunks; preferredTransferDuration below is the
		/// target milliseconds per chunk call.
		/// </summary>
		private int averageSample = 5;
		private TransferEstimator transferEstimater = new TransferEstimator();
		/// <summary>
		/// 49152 bytes is 48 KiB; switching AutoSetChunkSize back on resets it to 16384 bytes.
		/// </summary>
		private int chunkSize = 49152;
		private bool includeHashVerification = true;
		/// <summary>
		/// Retries are counted per file, not per chunk, so a file fails after more than 50 failed
		/// chunk calls in total.
		/// </summary>
		private int maxRetries = 50;
		private int preferredTransferDuration = 3000;

		public SyncWorkerUpload()
		{
			WorkerReportsProgress = true;
			WorkerSupportsCancellation = true;
			Globals.Log.Info("SyncWorkerUpload Initialised");
		}

		public bool AutoSetChunkSize
		{
			get { return autoSetChunkSize; }
			set
			{
				if (autoSetChunkSize != value)
				{
					autoSetChunkSize = value;
					if (autoSetChunkSize)
					{
						chunkSize = 16384;
					}
				}
			}
		}
		public int ChunkSize
		{
			get { return chunkSize; }
			set
			{
				if (chunkSize != value)
				{
					chunkSize = value;
					autoSetChunkSize = false;
				}
			}
		}
		public bool IncludeHashVerification
		{
			get { return includeHashVerification; }
		}
		public string LocalFileName
		{
			get { return Path.GetFileName(localFilePath); }
		}
		public string LocalFilePath
		{
			get { return localFilePath; }
			set { localFilePath = value; }
		}
		public int MaxRetries
		{
			get { return maxRetries; }
		}
		public int NumIterations
		{
			get { return numIterations; }
			set { numIterations = value; }
		}
		public int NumRetries
		{
			get { return numRetries; }
			set { numRetries = value; }
		}
		public long SentBytes
		{
			get { return sentBytes; }
			set { sentBytes = value; }
		}
		
		/// <summary>
		/// Called once per loop pass, with numIterations counting the passes of the current file.
		/// Pass 1 starts the timer; pass 6 divides the elapsed time by 5 and rescales the chunk so
		/// that one call takes about 3000 ms, capped at 4,000,000 bytes. Example: 49152-byte chunks
		/// taking 1000 ms over five passes average 200 ms, so the new size is 49152 × 3000 / 200 =
		/// 737280. The floor of 1 ms prevents division by zero.
		/// </summary>
		public void CheckChunkSize()
		{
			if (numIterations == 1)
			{
				startTime = DateTime.Now;
			}
			if (autoSetChunkSize && numIterations == (averageSample + 1))
			{
				long totalDuration = (long)(DateTime.Now.Subtract(startTime).TotalMilliseconds);
				long averageDuration;
				averageDuration = System.Math.Max(1, totalDuration / averageSample);
				chunkSize = (int)System.Math.Min(4000000, ((long)chunkSize * preferredTransferDuration) / averageDuration);
			}
		}
		/// <summary>
		/// The local hash is computed on a second thread while the server call runs, and Join
		/// ensures localFileHash is written before the comparison. Uploads ask the server by local
		/// file name; downloads ask by the server path that DownloadFile stored in MasterFileName,
		/// with the flag set to true.
		/// </summary>
		public bool CheckFileHash(SyncObject syncObject)
		{
			if (includeHashVerification)
			{
				progress.State = SyncTransferProgressState.Verifying;
				ReportProgress(progress);
				Thread runner = new Thread(CheckLocalFileHash);
				runner.Start();
				string remoteFileHash;
				if (syncObject.SyncType == SyncObject.SyncObjectType.Upload)
				{
					remoteFileHash = SCMServiceFactory.WebService.GetFileHash(Globals.WSSettings, this.LocalFileName, false);
				}
				else
				{
					remoteFileHash = SCMServiceFactory.WebService.GetFileHash(Globals.WSSettings, syncObject.MasterFileName, true);
				}
				runner.Join();
				return (localFileHash == remoteFileHash);
			}
			return true;
		}
		/// <summary>
		/// Hashes synchronously with SentBytes as the length, so the caller must first set
		/// SentBytes to the length the remote hash covers; UploadFile sets it to the server's
		/// existing size.
		/// </summary>
		public bool CheckLocalFileHash(string remoteHash)
		{
			if (includeHashVerification)
			{
				progress.State = SyncTransferProgressState.Verifying;
				ReportProgress(progress);
				CheckLocalFileHash();
				return (localFileHash == remoteHash);
			}
			return true;
		}

		/// <summary>
		/// The argument is not used; a copy of the shared progress field is reported, as the
		/// handler reads it later on the UI thread, when the field may have changed.
		/// </summary>
		protected void ReportProgress(SyncTransferProgress progress)
		{
			// The percentage argument is always 0, so progress travels only in the byte counts of
			// the snapshot.
			ReportProgress(0, new SyncTransferProgress { FileTitle = this.progress.FileTitle, CompleteSentBytes = this.progress.CompleteSentBytes, SentBytes = this.progress.SentBytes, FileBytes = this.progress.FileBytes, State = this.progress.State });
		}
		protected override void OnDoWork(DoWorkEventArgs e)
		{
			Globals.Log.Info("SyncWorkerUpload OnDoWork Called");
			base.OnDoWork(e);
			progress = new SyncTransferProgress();
			completeFileBytes = 0;
			List<SyncObject> syncObjects = new List<SyncObject>();

			// e.Argument must be a SyncUploadProperties; any other argument makes this cast throw.
			SyncUploadProperties syncUploadProperties = (SyncUploadProperties)e.Argument;
			Globals.Log.Info("SyncWorkerUpload UploadProperties loaded");
			if (syncUploadProperties.SyncUploadMethod == SyncUploadProperties.SyncUploadPropertiesMethod.File)
			{
				progress.State = SyncTransferProgressState.Connecting;
				ReportProgress(progress);
				Globals.Log.Info("SyncWorkerUpload About to Ping");
				try
				{

					// The ping runs before any item is dequeued, so an unreachable service fails
					// before any item leaves the queue; its exception is caught below like any
					// other.
					SCMServiceFactory.WebService.Ping();

					Globals.Log.InfoFormat("SyncWorkerUpload Ping Completed. Queue Count={0}", syncUploadProperties.SyncObjectQueue.Count.ToString());
					SyncObject so;
					// Items are removed only as they are processed, so after an error the rest
					// stay in the caller's queue; items of any other type are dequeued and
					// dropped.
					while (syncUploadProperties.SyncObjectQueue.Count > 0)
					{
						Globals.Log.InfoFormat("SyncWorkerUpload Item Dequeuing. Queue Count={0}", syncUploadProperties.SyncObjectQueue.Count.ToString());
						so = syncUploadProperties.SyncObjectQueue.Dequeue();
						if (so.SyncType == SyncObject.SyncObjectType.Upload)
						{
							syncObjects.Add(so);
							SendSingleFile(so);
						}
						else if (so.SyncType == SyncObject.SyncObjectType.Download || so.SyncType == SyncObject.SyncObjectType.Open)
						{
							DownloadFile(so);
						}
					}
					if (syncObjects.Count > 0)
					{
						progress.State = SyncTransferProgressState.Notifying;
						ReportProgress(progress);
						Globals.Log.InfoFormat("Sending news files email. File Count={0}", syncObjects.Count.ToString());

						// The first uploaded item's web space ID is used for every name, for the
						// folder lookups of all items and for the notification call.
						int webSpaceID = syncObjects[0].WebSpaceID;
						string webspaceName = Globals.MyWebspaceCache.GetWebspaceByID(webSpaceID).Name;

						//The notification string needs to be the format of webspace name/folder name/file.
						List<string> finFileNames = new List<string>();
						foreach (SyncObject uploadedObject in syncObjects)
						{
							// Example: web space "Sales", folder "Reports" and title "Summary"
							// give "Sales/Reports/Summary".
							finFileNames.Add(string.Format("{0}/{1}/{2}", webspaceName, Globals.MyWebspaceCache.GetFolderByID(webSpaceID, uploadedObject.CategoryID).Name, uploadedObject.Title));
						}
						SCMServiceFactory.WebService.NotifyUploads(Globals.WSSettings, syncObjects[0].WebSpaceID, finFileNames.ToArray());
					}
				}
				catch (Exception ex)
				{
					// Any exception, including too many chunk retries or a download hash mismatch,
					// ends the whole run and is reported with the Error state and its message as
					// FileTitle.
					progress.State = SyncTransferProgressState.Error;
					progress.FileTitle = ex.Message;
					ReportProgress(progress);
				}
			}
			else
			{
				Globals.Log.InfoFormat("SyncUploadPropertiesMethod not File : {0}", syncUploadProperties.SyncUploadMethod.ToString());
			}

			// Cancel is flagged only here; the transfer loops stop on their own by checking
			// CancellationPending.
			if (CancellationPending)
			{
				e.Cancel = true;
			}
		}
		/// <summary>
		/// A missing local file is skipped without a report. After a committed upload, the data
		/// file and its queue XML are deleted, but only when the item names an XML file.
		/// </summary>
		protected void SendSingleFile(SyncObject syncObject)
		{
			Globals.Log.Info("SendSingleFile Called");
			if (File.Exists(syncObject.FilePath))
			{
				Globals.Log.Info("SendSingleFile File Exists. Calling Upload File.");
				if (UploadFile(syncObject))
				{
					Globals.Log.Info("SendSingleFile File Uploaded.");
					if (!string.IsNullOrEmpty(syncObject.XmlFile))
					{
						Globals.Log.Info("SendSingleFile Need to Delete Queue XML File.");
						File.Delete(syncObject.FilePath);
						File.Delete(syncObject.XmlFile);
					}
				}
			}
		}
		protected bool UploadFile(SyncObject syncObject)
		{
			Globals.Log.Info("UploadFile Called");
			string uploadFile = syncObject.FilePath;
			FileInfo uploadFileInfo = new FileInfo(uploadFile);
			long fileSize = uploadFileInfo.Length;
			string strFileSize = SCMClientUtilities.GetFileSize(fileSize);
			byte[] bytes = new byte[this.ChunkSize];
			this.NumIterations = 0;
			this.NumRetries = 0;
			this.LocalFilePath = uploadFile;
			Globals.Log.Info("UploadFile Init Complete");
			// InitUpload returns how many bytes of this file the server already holds, plus their
			// hash, which decides whether the upload resumes.
			InitUploadResult initUploadResult = new InitUploadResult(SCMServiceFactory.WebService.InitUpload(Globals.WSSettings, this.LocalFileName, syncObject.WebSpaceID, syncObject.CategoryID, global::Obdeno.SCMClient.Data.Properties.Settings.Default.ScmUser));
			if (initUploadResult.Status != InitUploadStatus.invalidCategory)
			{
				long fileBytes = initUploadResult.FileSize;
				// SentBytes is set to the server's size before the resume check, because
				// CheckLocalFileHash hashes that many local bytes.
				this.SentBytes = fileBytes;
				Globals.Log.InfoFormat("File initialised on Server. Existing File Size: {0}", this.SentBytes.ToString());

				FileStream stream = new FileStream(this.LocalFilePath, FileMode.Open, FileAccess.Read);
				try
				{
					int bytesRead = 0;

					// The upload resumes only when the server holds at least three chunks and the
					// local prefix hash matches; the short-circuit skips hashing small partials.
					// Example: with 49152-byte chunks the threshold is 147456, so a 100000-byte
					// partial restarts from 0.
					if (fileBytes < (this.ChunkSize * 3) || !CheckLocalFileHash(initUploadResult.FileHash))
					{
						this.SentBytes = 0;
						fileBytes = 0;
					}
					else
					{
						// Seeking to the server's size makes the next read start at the first byte
						// the server lacks.
						stream.Position = fileBytes;
					}
					bytesRead = stream.Read(bytes, 0, this.ChunkSize);
					progress.FileBytes = fileSize;
					progress.State = SyncTransferProgressState.Uploading;
					progress.FileTitle = syncObject.Title;
					ReportProgress(progress);
					while (bytesRead > 0 && !this.CancellationPending)
					{
						try
						{
							// Sends only bytesRead bytes at offset SentBytes, so a partly filled
							// buffer on the last chunk is handled.
							SCMServiceFactory.WebService.AppendChunk(new AppendChunkRequest(Globals.WSSettings, this.LocalFileName, bytes, this.SentBytes, bytesRead));
							Globals.Log.InfoFormat("UploadFile Chunk Appended Bytes={0}", bytesRead.ToString());
							this.CheckChunkSize();
							// A new size from CheckChunkSize takes effect only through a new
							// buffer, which must exist before the next Read.
							if (bytes.Length != this.ChunkSize)
							{
								bytes = new byte[this.ChunkSize];
							}
							this.SentBytes += bytesRead;
							progress.SentBytes = this.SentBytes;
							progress.CompleteSentBytes = this.completeFileBytes;
							ReportProgress(progress);
						}
						catch (Exception ex)
						{
							this.NumRetries++;
							if (this.NumRetries > this.MaxRetries)
							{
								stream.Close();
								// The abort passes the bytes sent in this session, SentBytes minus
								// the resume offset; the exception then reaches OnDoWork and stops
								// the queue.
								SCMServiceFactory.WebService.AbortUpload(Globals.WSSettings, this.LocalFileName, syncObject.WebSpaceID, syncObject.CategoryID, this.SentBytes - fileBytes);
								throw new ApplicationException(string.Format("Error occurred during upload, too many retries.\n{0}", ex.Message));
							}
							else
							{
								// Rewinding by bytesRead makes the next Read return the same
								// chunk, so a failed append is resent at the same offset.
								stream.Position = stream.Position - bytesRead;
							}
						}
						bytesRead = stream.Read(bytes, 0, this.ChunkSize);
						this.NumIterations++;
					}
				}
				finally
				{
					if (stream != null) stream.Dispose();
				}
				Globals.Log.Info("UploadFile Upload Complete");
				// Cancellation after the loop aborts the partial file on the server instead of
				// committing it.
				if (this.CancellationPending)
				{
					SCMServiceFactory.WebService.AbortUpload(Globals.WSSettings, this.LocalFileName, syncObject.WebSpaceID, syncObject.CategoryID, this.SentBytes - fileBytes);
					return false;
				}
				// Added before verification, so a file that then fails its hash still counts in
				// CompleteSentBytes.
				this.completeFileBytes += fileSize;
				progress.State = SyncTransferProgressState.Verifying;
				ReportProgress(progress);
				// A mismatch aborts and returns false, so SendSingleFile keeps the local files;
				// downloads throw at this point instead.
				if (!CheckFileHash(syncObject))
				{
					progress.State = SyncTransferProgressState.Error;
					progress.FileTitle = "Local hash differs from server hash!!!";
					ReportProgress(progress);
					SCMServiceFactory.WebService.AbortUpload(Globals.WSSettings, this.LocalFileName, syncObject.WebSpaceID, syncObject.CategoryID, this.SentBytes - fileBytes);
					return false;
				}
				// Checked again because hashing can take long enough for a cancel request to
				// arrive.
				if (this.CancellationPending)
				{
					SCMServiceFactory.WebService.AbortUpload(Globals.WSSettings, this.LocalFileName, syncObject.WebSpaceID, syncObject.CategoryID, this.SentBytes - fileBytes);
					return false;
				}
				SCMServiceFactory.WebService.CommitUpload(Globals.WSSettings, this.LocalFileName, syncObject.WebSpaceID, syncObject.CategoryID, syncObject.Title, syncObject.Description, DateTime.Now, syncObject.ValidStartDate, syncObject.ValidEndDate);
				progress.State = SyncTransferProgressState.UploadComplete;
				ReportProgress(progress);
				Globals.Log.Info("UploadFile Upload Comitted");
				return true;
			}
			else
			{
				// The error message names the item's XML file, not the data file.
				progress.State = SyncTransferProgressState.Error;
				progress.FileTitle = string.Format("The intended destination folder for the file \"{0}\" does not exist!", syncObject.XmlFile);
				ReportProgress(progress);
				return false;
			}
		}
		protected bool DownloadFile(SyncObject syncObject)
		{
			this.NumIterations = 0;
			this.NumRetries = 0;
			this.SentBytes = 0;
			progress.FileBytes = syncObject.Bytes;
			progress.State = SyncTransferProgressState.Downloading;
			progress.FileTitle = syncObject.Title;
			ReportProgress(progress);
			this.LocalFilePath = syncObject.FilePath;
			string localHash = string.Empty;
			long localBytes = 0;
			// A local partial file is offered for resume only when it holds at least three chunks;
			// then its length and hash go to the server, otherwise 0 and an empty hash.
			if (File.Exists(this.LocalFilePath))
			{
				FileInfo fileInfo = new FileInfo(this.LocalFilePath);
				localBytes = fileInfo.Length;
				if (localBytes >= (this.ChunkSize * 3))
				{
					localHash = SCMClientUtilities.GetFileHash(this.LocalFilePath, localBytes);
				}
				else
				{
					localBytes = 0;
				}
			}
			else
			{
				// An empty file is created so the Append-mode stream below can open it.
				File.Create(this.LocalFilePath).Close();
			}
			InitDownloadResult initDownloadResult = new InitDownloadResult(SCMServiceFactory.WebService.InitDownload(Globals.WSSettings, syncObject.FileID, syncObject.WebSpaceID, localBytes, localHash, global::Obdeno.SCMClient.Data.Properties.Settings.Default.ScmUser));
			if (initDownloadResult.Status == InitDownloadStatus.invalidFile)
			{
				progress.State = SyncTransferProgressState.Error;
				progress.FileTitle = string.Format("File {0} not found", syncObject.FilePath);
				ReportProgress(progress);
				return false;
			}
			else
			{
				string filePath = initDownloadResult.FilePath;
				long fileBytes = initDownloadResult.FileSize;
				syncObject.MasterFileName = filePath;
				// Only the resumeDownload status keeps the local bytes; any other status truncates
				// the file, so appending starts from byte 0.
				if (initDownloadResult.Status == InitDownloadStatus.resumeDownload)
				{
					this.SentBytes = localBytes;
				}
				else
				{
					File.Create(this.LocalFilePath).Close();
				}
				using (FileStream stream = new FileStream(this.LocalFilePath, FileMode.Append, FileAccess.Write))
				{
					while (this.SentBytes < fileBytes && !this.CancellationPending)
					{
						this.CheckChunkSize();
						try
						{
							// Asks for up to ChunkSize bytes at offset SentBytes and advances by
							// the length actually returned, so short chunks are handled.
							byte[] bytes = SCMServiceFactory.WebService.DownloadChunk(new DownloadChunkRequest(Globals.WSSettings, filePath, this.SentBytes, this.ChunkSize)).DownloadChunkResult;
							stream.Write(bytes, 0, bytes.Length);
							this.SentBytes += bytes.Length;
							progress.SentBytes = this.SentBytes;
							progress.CompleteSentBytes = this.completeFileBytes;
							ReportProgress(progress);
						}
						catch (Exception ex)
						{
							// A failed call writes nothing and leaves SentBytes unchanged, so the
							// next pass requests the same offset.
							this.NumRetries++;
							if (this.NumRetries > this.MaxRetries)
							{
								stream.Close();
								SCMServiceFactory.WebService.AbortDownload(Globals.WSSettings, syncObject.FileID, syncObject.WebSpaceID, filePath, this.SentBytes - localBytes);
								throw new ApplicationException(string.Format("Error occurred during upload, too many retries.\n{0}", ex.Message));
							}
						}
						this.NumIterations++;
					}
				}
				if (this.CancellationPending)
				{
					SCMServiceFactory.WebService.AbortDownload(Globals.WSSettings, syncObject.FileID, syncObject.WebSpaceID, filePath, this.SentBytes - localBytes);
					return false;
				}
				this.completeFileBytes += fileBytes;
				progress.State = SyncTransferProgressState.Verifying;
				ReportProgress(progress);
				// Unlike uploads, a mismatch throws, which ends the whole queue in OnDoWork.
				if (!CheckFileHash(syncObject))
				{
					SCMServiceFactory.WebService.AbortDownload(Globals.WSSettings, syncObject.FileID, syncObject.WebSpaceID, filePath, this.SentBytes - localBytes);
					throw new ApplicationException("Local hash differs from server hash!!!");
				}
				if (this.CancellationPending)
				{
					SCMServiceFactory.WebService.AbortDownload(Globals.WSSettings, syncObject.FileID, syncObject.WebSpaceID, filePath, this.SentBytes - localBytes);
					return false;
				}
				SCMServiceFactory.WebService.CommitDownload(Globals.WSSettings, syncObject.FileID, syncObject.WebSpaceID, filePath);
				progress.State = SyncTransferProgressState.DownloadComplete;
				ReportProgress(progress);
				// Open items get a further ReadyToOpen report that carries the local path in
				// FileTitle.
				if (syncObject.SyncType == SyncObject.SyncObjectType.Open)
				{
					progress.State = SyncTransferProgressState.ReadyToOpen;
					progress.FileTitle = syncObject.FilePath;
					ReportProgress(progress);
				}
				return true;
			}
		}
		/// <summary>
		/// Runs on the helper thread started by CheckFileHash and writes the shared localFileHash
		/// field.
		/// </summary>
		private void CheckLocalFileHash()
		{
			localFileHash = SCMClientUtilities.GetFileHash(this.LocalFilePath, this.sentBytes);
		}
	}
}
