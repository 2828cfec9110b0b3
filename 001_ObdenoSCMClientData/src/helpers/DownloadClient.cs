/*
 * Downloads a URL to a local file on a BackgroundWorker thread in 2048-byte chunks, and turns
 * progress, cancellation and completion into this class's own events. Start packs url, path and
 * start point into a list, creates a fresh worker wired to DoWork, WorkerProgressChanged and
 * WorkerCompleted, and runs it. DoWork reads that list back by position. Progress travels from
 * ReportProgress through WorkerProgressChanged to ProgressChanged, and completion ends in exactly
 * one of a thrown exception, Cancelled or Complete. Cancel must follow Start, because it acts on
 * the worker that Start stored.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;

namespace Obdeno.SCMClient.Data.helpers
{
    public class DownloadClient
    {
        #region ProgressChangedEventArgs

        /// <summary>
        /// Carries the percentage computed in DoWork. It is a nested type, separate from the
        /// System.ComponentModel class of the same name.
        /// </summary>
        public class ProgressChangedEventArgs : System.EventArgs
        {
            private int _Progress;

            public int Progress
            {
                get { return _Progress; }
                set { _Progress = value; }
            }

            public ProgressChangedEventArgs(int progress)
            {
                this.Progress = progress;
            }
        }

        #endregion

        public event System.EventHandler Complete;
        public event System.EventHandler Cancelled;
        public event System.EventHandler<ProgressChangedEventArgs> ProgressChanged;

        private BackgroundWorker _backgroundWorker;

        public DownloadClient()
        {
        }

        #region Public Method

        /// <summary>
        /// The list order url, path, startPoint is what DoWork reads as indices 0, 1 and 2, so the
        /// two must change together. Each call replaces the stored worker, so Cancel reaches only
        /// the most recent download.
        /// </summary>
        public void Start(string url, string path, int startPoint)
        {
            var arguments = new List<object>();
            arguments.Add(url);
            arguments.Add(path);
            arguments.Add(startPoint);

            _backgroundWorker = CreateWorker();
            _backgroundWorker.RunWorkerAsync(arguments);
        }

        public void Cancel()
        {
            _backgroundWorker.CancelAsync();
        }

        #endregion

        #region Private Method
        /// <summary>
        /// Download file in background thread
        /// </summary>
        private void DoWork(object sender, DoWorkEventArgs e)
        {
            var arguments = (List<object>)e.Argument;
            HttpWebRequest req = null;
            HttpWebResponse response = null;
            Stream resStream = null;
            Stream fs = null;
            try
            {
                req = (HttpWebRequest)WebRequest.Create((string)arguments[0]);
                response = (HttpWebResponse)req.GetResponse();
                var totalBytes = response.ContentLength;

                resStream = response.GetResponseStream();
                // A start point of 0 creates or truncates the target file; any other value appends
                // to the content already there.
                if ((int)arguments[2] == 0)
                {
                    fs = new FileStream((string)arguments[1], FileMode.Create,FileAccess.Write, FileShare.None);
                }
                else
                {
                    fs = new FileStream((string)arguments[1], FileMode.Append, FileAccess.Write, FileShare.None);
                }

                var counter = 0;
                var buffer = new byte[2048];
                while ((counter = resStream.Read(buffer, 0, buffer.Length)) > 0)
                {
                    fs.Write(buffer, 0, counter);
                    // The percentage is the file length times 100 over the response length, plus
                    // the start point. The file length counts the whole file, including any
                    // earlier content when appending. Example: 500 bytes of a 2000-byte response
                    // with start point 0 gives 500*100/2000 = 25.
                    _backgroundWorker.ReportProgress(System.Convert.ToInt32(fs.Length * 100 / totalBytes + (int)arguments[2]));

                    // Cancellation is checked only after a chunk has been written, so the file
                    // keeps every byte read up to that point.
                    if (_backgroundWorker.CancellationPending)
                    {
                        e.Cancel = true;
                        break;
                    }
                }
            }
            catch
            {
                throw;
            }
            finally
            {
                // The response, the response stream and the file are closed whether the copy
                // finished, was cancelled or threw.
                if (req != null)
                {
                    req = null;
                }
                if (response != null)
                {
                    response.Close();
                }
                if (resStream != null)
                {
                    resStream.Close();
                }
                if (fs != null)
                {
                    fs.Close();
                }
            }
        }

        private void WorkerProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            this.OnProgressChanged(e.ProgressPercentage);
        }

        private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // A failure inside DoWork arrives here as e.Error and is thrown again, wrapped with
            // the message "Operation cancelled!", from the completion handler rather than raised
            // as an event.
            if (e.Error != null)
            {
                throw new System.Exception("Operation cancelled!", e.Error);
            }
            else if (e.Cancelled)
            {
                OnCancelled();
            }
            else
            {
                this.OnComplete();
            }
        }

        private void OnProgressChanged(int progress)
        {
            if (ProgressChanged != null)
            {
                ProgressChanged(this, new ProgressChangedEventArgs(progress));
            }
        }

        private void OnComplete()
        {
            if (Complete != null)
            {
                Complete(this, System.EventArgs.Empty);
            }
        }

        private void OnCancelled()
        {
            if (Cancelled != null)
            {
                Cancelled(this, System.EventArgs.Empty);
            }
        }

        /// <summary>
        /// Turns on progress reporting and cancellation, which ReportProgress and CancelAsync
        /// require, and attaches the three private handlers.
        /// </summary>
        public BackgroundWorker CreateWorker()
        {
            BackgroundWorker bw = new BackgroundWorker();
            bw.WorkerReportsProgress = true;
            bw.WorkerSupportsCancellation = true;
            bw.DoWork += new DoWorkEventHandler(DoWork);
            bw.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(WorkerProgressChanged);
            bw.RunWorkerCompleted += new RunWorkerCompletedEventHandler(WorkerCompleted);

            return bw;

        }
        #endregion
    }
}
