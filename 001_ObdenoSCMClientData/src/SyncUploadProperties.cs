/*
 * Packages the queue of sync items and a byte total that are handed to the upload worker as its
 * argument. The constructor sets the method to File, and no setter exists, so the worker always
 * takes its transfer branch for these objects.
 */
using System.Collections.Generic;

namespace Obdeno.SCMClient.Data
{
	public class SyncUploadProperties
	{
		Queue<SyncObject> syncObjectQueue;
		SyncUploadPropertiesMethod syncUploadMethod;

		public enum SyncUploadPropertiesMethod
		{
			File,
			QueueRows
		}

		public SyncUploadProperties(Queue<SyncObject> syncObjectQueue, long totalBytes)
		{
			Globals.Log.Info("syncUploadProperties Created");
			this.syncObjectQueue = syncObjectQueue;
			syncUploadMethod = SyncUploadPropertiesMethod.File;
			this.TotalBytes = totalBytes;
		}
		public long TotalBytes
		{
			get;
			set;
		}
		public string FilesPath
		{
			get;
			set;
		}

		public Queue<SyncObject> SyncObjectQueue
		{
			get { return syncObjectQueue; }
		}
		public SyncUploadPropertiesMethod SyncUploadMethod
		{
			get { return syncUploadMethod; }
		}
	}
}
