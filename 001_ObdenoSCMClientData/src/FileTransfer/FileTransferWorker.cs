/*
 * Queues uploads and downloads onto one background worker and turns the worker's progress reports
 * into updates on a progress view and the main form. UploadFile and DownloadFile each add the new
 * transfer's bytes to a running total, restart the time estimator with that total, enqueue the
 * object and start the worker only if it is idle, passing it the queue and the current total. Each
 * progress report carries a SyncTransferProgress whose state picks which labels, bars or messages
 * change. When the worker finishes, the total goes back to zero and WorkCompleted is raised. A
 * cancel from the progress view asks the worker to stop.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;

using Obdeno.SCMClient.Data.views;

using Object = System.Object;

namespace Obdeno.SCMClient.Data.FileTransfer
{
	internal class FileTransferWorker
	{
		private SyncWorkerUpload syncWorkerUpload;
		private Queue<SyncObject> uploadQueue;
		/// <summary>
		/// Restarted with the grown total on every enqueue and asked for remaining time as bytes
		/// complete.
		/// </summary>
		private TransferEstimator transferEstimater = new TransferEstimator();
		private IFileTransferProgress progressWindow;
		private IMainFormView mainFormWindow;
		/// <summary>
		/// Bytes of every transfer enqueued since the worker last completed; it is the denominator
		/// of overall progress and is reset in UploadWorkerCompleted.
		/// </summary>
		private long totalBytes;
		
		public FileTransferWorker(IMainFormView mainFormView, IFileTransferProgress fileTransferProgress)
		{
			this.mainFormWindow = mainFormView;
			this.progressWindow = fileTransferProgress;
			this.uploadQueue = new Queue<SyncObject>();
			this.totalBytes = 0;
			
			this.syncWorkerUpload = new SyncWorkerUpload();
			this.syncWorkerUpload.ProgressChanged += UploadWorkerOnProgressChanged;
			this.syncWorkerUpload.RunWorkerCompleted += UploadWorkerCompleted;
			
			fileTransferProgress.CancelTransfer += CancelTransferHandler;
		}
		/// <summary>
		/// Backing delegate for UploadCompleted; the explicit accessors add and remove handlers
		/// under a lock on this instance.
		/// </summary>
		private event EventHandler<UploadCompletedEventArgs> uploadCompleted;
		public event EventHandler<UploadCompletedEventArgs> UploadCompleted
		{
			add {
				lock(this) {
					uploadCompleted = (EventHandler<UploadCompletedEventArgs>)Delegate.Combine(uploadCompleted, value);
				}
			}
			remove {
				lock(this) {
					uploadCompleted = (EventHandler<UploadCompletedEventArgs>)Delegate.Remove(uploadCompleted, value);
				}
			}
		}
		
		private event EventHandler workCompleted;
		public event EventHandler WorkCompleted
		{
			add {
				lock(this) {
					workCompleted = (EventHandler)Delegate.Combine(workCompleted, value);
				}
			}
			remove {
				lock(this) {
					workCompleted = (EventHandler)Delegate.Remove(workCompleted, value);
				}
			}
		}
		
		#region Properties
		public Boolean IsBusy {
			get {
				return syncWorkerUpload.IsBusy;
			}
		}
		
		public Queue<SyncObject> UploadQueue {
			get {
				return uploadQueue;
			}
		}
		
		public long TotalBytes {
			get {
				return this.totalBytes;
			} set {
				totalBytes = value;
			}
		}
		#endregion
		
		public void UploadFile(SyncObject syncObject)
		{
			Globals.Log.Info("Upload File Start");
			
			// The size is read from disk at enqueue time, so the file must already exist or
			// FileInfo throws.
			long fileSize = new FileInfo(syncObject.FilePath).Length;
			totalBytes += fileSize;
			// For example, enqueueing 300 bytes and then 200 bytes restarts the estimator first
			// with 300 and then with 500.
			transferEstimater.StartTransfer(totalBytes);
			
			uploadQueue.Enqueue(syncObject);
			
			Globals.Log.InfoFormat("Enqueued: {0}", syncObject.FilePath);
			
			// Only an idle worker is started; while it is busy the new object just waits in the
			// queue.
			if(!syncWorkerUpload.IsBusy) {
				syncWorkerUpload.RunWorkerAsync(new SyncUploadProperties(uploadQueue, totalBytes));
			}
		}
		
		public void DownloadFile(SyncObject syncObject)
		{
			Globals.Log.Info("Download File Start");
			
			// Unlike uploads, the size comes from the object itself rather than from a file on
			// disk.
			this.totalBytes += syncObject.Bytes;
			transferEstimater.StartTransfer(totalBytes);
			// Downloads share the same queue and worker as uploads.
			uploadQueue.Enqueue(syncObject);
			
			Globals.Log.InfoFormat("Enqueued Download: {0}", syncObject.MasterFileName);
			
			if(!syncWorkerUpload.IsBusy) {
				syncWorkerUpload.RunWorkerAsync(new SyncUploadProperties(uploadQueue, totalBytes));
			}
		}
		
		private void UploadWorkerOnProgressChanged(Object sender, ProgressChangedEventArgs e)
		{
			// UserState must be a SyncTransferProgress; any other type makes this cast throw.
			SyncTransferProgress syncTransferProgress = (SyncTransferProgress) e.UserState;
			
			if(syncTransferProgress.State == SyncTransferProgressState.Connecting) {
				progressWindow.Heading = "Please wait, Connecting to Server...";
				progressWindow.FileLabel = String.Empty;
				progressWindow.FileProgressLabel = String.Empty;
				progressWindow.ProgressLabel = String.Empty;
				
				progressWindow.FileProgress = 0;
				progressWindow.Progress = 0;
			}
		    else if(syncTransferProgress.State == SyncTransferProgressState.UploadComplete) {
				progressWindow.FileProgressLabel = String.Empty;
				progressWindow.FileProgress = 0;
				
				// FilesPending is the queue count when the report is handled, so it counts objects
				// still waiting.
				if(uploadCompleted != null) {
					uploadCompleted(this, new UploadCompletedEventArgs(syncTransferProgress.FileBytes, uploadQueue.Count));
				}
			}
			else if(syncTransferProgress.State == SyncTransferProgressState.DownloadComplete)
			{
				progressWindow.FileProgressLabel = String.Empty;
				progressWindow.FileProgress = 0;
			}
			else if(syncTransferProgress.State == SyncTransferProgressState.Verifying) {
				progressWindow.Heading = "Verifying File: ";
				progressWindow.FileProgress = 100;
			}
			else if(syncTransferProgress.State == SyncTransferProgressState.Notifying) {
				progressWindow.Heading = "Notifying users: ";
				progressWindow.Progress = 100;
			}
			else if(syncTransferProgress.State == SyncTransferProgressState.ReadyToOpen) {
				// FileTitle holds the saved file's location here, which is also shown if it cannot
				// be opened.
				if(!SCMClientUtilities.ExecuteFile(syncTransferProgress.FileTitle)) {
					mainFormWindow.ShowUserMessage(TraceLevel.Warning, String.Format("Failed to open file. It has been saved to {0} instead.", syncTransferProgress.FileTitle));
				}
			}
			else if(syncTransferProgress.State == SyncTransferProgressState.Error) {
				// In the Error state FileTitle carries the message text shown to the user.
				mainFormWindow.ShowUserMessage(TraceLevel.Warning, syncTransferProgress.FileTitle);
			}
			else
			{
				// Overall bytes done are the finished transfers' bytes plus the current file's
				// sent bytes.
				string timeRemainingStr = transferEstimater.EstimateTimeRemaining(syncTransferProgress.CompleteSentBytes + syncTransferProgress.SentBytes);
				
				/* Set progress info text */
				if (syncTransferProgress.State == SyncTransferProgressState.Uploading) {
					progressWindow.Heading = "Uploading File: ";
				}
				else {
					progressWindow.Heading = "Downloading.... ";
				}
				
				progressWindow.FileLabel = syncTransferProgress.FileTitle;
				progressWindow.FileProgressLabel = String.Format("Transferred {0} of {1}"
															, SCMClientUtilities.GetFileSize(syncTransferProgress.SentBytes)
															, SCMClientUtilities.GetFileSize(syncTransferProgress.FileBytes));
				
				progressWindow.ProgressLabel = String.Format("Transferred {0} of {1} {2}"
															, SCMClientUtilities.GetFileSize(syncTransferProgress.CompleteSentBytes + syncTransferProgress.SentBytes)
															, SCMClientUtilities.GetFileSize(totalBytes)
															, timeRemainingStr);
				
				/* Get percentages */
				int progressPercentage;
				// An empty file counts as fully sent, which also avoids dividing by zero.
				if (syncTransferProgress.FileBytes == 0)
					progressPercentage = 100;
				else
					progressPercentage = (int)(((decimal)syncTransferProgress.SentBytes / (decimal)syncTransferProgress.FileBytes) * 100);
					
				int completeProgressPercentage;
				// For example, 1000 bytes complete plus 250 sent against a 2000-byte total gives
				// 1250 / 2000 * 100 = 62.5, truncated to 62.
				if (totalBytes == 0)
					completeProgressPercentage = 100;
				else
					completeProgressPercentage = (int)((decimal)(syncTransferProgress.CompleteSentBytes + syncTransferProgress.SentBytes) / (decimal)totalBytes * (decimal)100);

				/* Assign progress bars */
				if(progressPercentage <= 100)
					progressWindow.FileProgress = progressPercentage;
				
				// Values above 100, possible if reported bytes exceed the known size, leave the
				// bars unchanged.
				if(completeProgressPercentage <= 100) {
					progressWindow.Progress = completeProgressPercentage;
					progressWindow.WindowText = String.Format("Obdeno File Transfer"
															, completeProgressPercentage);
				}
			}
		}
		
		private void UploadWorkerCompleted(Object sender, RunWorkerCompletedEventArgs e)
		{
			// Resetting here lets overall progress start from zero for the next batch of enqueued
			// transfers.
			this.totalBytes = 0;
			
			if(workCompleted != null) {
				// Subscribers receive null event args.
				workCompleted(this, null);
			}
		}
		
		private void CancelTransferHandler(object sender, EventArgs e)
		{
			// Runs on each CancelTransfer from the progress view; it asks the worker to cancel and
			// leaves the queue untouched.
			syncWorkerUpload.CancelAsync();
		}
	}
}
