/*
 * Carries the size of a finished upload and how many transfers were still queued.
 */
using System;
namespace Obdeno.SCMClient.Data.FileTransfer
{
	public class UploadCompletedEventArgs:EventArgs {
		public UploadCompletedEventArgs(long size, int pending) {
			FileSize = size;
			FilesPending = pending;
		}
		
		public long FileSize {
			get;
			set;
		}
		
		public int FilesPending {
			get;
			set;
		}
	}
}
