/*
 * Plain holder for a transfer's file title, three byte counters and its current progress state.
 */
namespace Obdeno.SCMClient.Data
{
    public class SyncTransferProgress
    {
        public string FileTitle { get; set; }

        public long CompleteSentBytes { get; set; }

        public long SentBytes { get; set; }

        public long FileBytes { get; set; }

        public SyncTransferProgressState State { get; set; }
    }
}
