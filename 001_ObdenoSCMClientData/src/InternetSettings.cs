using Obdeno.SCMClient.Data.SCMService;
 
namespace Obdeno.SCMClient.Data
{
    // <summary>
    // The(cached) internet settings for this SCM instance or session.
    // </summary>
    internal class InternetSettings
    {
        #region Properties

        public int SecureAreaVersion { get; set; }
        public bool BankLinkEnabled { get; set; }
        public bool ReceiveITEnabled { get; set; }
        public string SyncServiceURL { get; set; }

        #endregion
    }
}
