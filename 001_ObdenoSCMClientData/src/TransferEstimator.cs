/*
 * Turns transfer progress into a readable message giving the time left. StartTransfer records the
 * total size and the start time, and it must be called before EstimateTimeRemaining. That method
 * projects the whole duration from the share of bytes sent so far, passes it through an Averager,
 * and subtracts the time already elapsed.
 */
using System;

namespace Obdeno.SCMClient.Data
{
    public class TransferEstimator
    {
        private Averager averageEstimatedTime;
        private DateTime startTime;
        private long totalBytes;

        public TransferEstimator()
        {
            averageEstimatedTime = new Averager();
        }

        public void StartTransfer(long totalBytes)
        {
            this.totalBytes = totalBytes;
            startTime = DateTime.Now;
        }

        public string EstimateTimeRemaining(long bytesTransmitted)
        {
            string message = String.Empty;
            try
            {
                long secondsElapsed = (long)DateTime.Now.Subtract(startTime).TotalSeconds;
                // Example: with 1000 total bytes, 250 sent and 10 s elapsed, the projection is 40
                // s. If the averaged value is also 40, the message reads "Estimated time remaining
                // 30 sec". When zero bytes have been sent, the decimal division throws, and the
                // catch returns an empty string.
                long estimatedSeconds = (long)(totalBytes / (decimal)bytesTransmitted * secondsElapsed);
                // During the first second the elapsed time is 0, so the estimate is 0 and the
                // message is empty.
                if (estimatedSeconds > 0)
                {
                    averageEstimatedTime.Value = estimatedSeconds;
                    TimeSpan timeRemaining = new TimeSpan(0, 0, (int)(averageEstimatedTime.Value - secondsElapsed));
                    if (timeRemaining.TotalSeconds <= 0)
                        return String.Empty;
                    else if (timeRemaining.Days > 0)
                        message = String.Format("Estimated time remaining {0} day {1} hour {2} min {3} sec", timeRemaining.Days, timeRemaining.Hours, timeRemaining.Minutes, timeRemaining.Seconds);
                    else if (timeRemaining.Hours > 0)
                        message = String.Format("Estimated time remaining {0} hour {1} min {2} sec", timeRemaining.Hours, timeRemaining.Minutes, timeRemaining.Seconds);
                    else if (timeRemaining.Minutes > 0)
                        message = String.Format("Estimated time remaining {0} min {1} sec", timeRemaining.Minutes, timeRemaining.Seconds);
                    else
                        message = String.Format("Estimated time remaining {0} sec", timeRemaining.Seconds);
                }
            }
            catch (Exception)
            {
            }
            return message;
        }
    }
}
