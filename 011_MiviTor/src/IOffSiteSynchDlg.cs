namespace MiviTor {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// IOffSiteSynchDlg Interface
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("41CBC5EB-7CEF-4A1E-AA23-56EE9B7C3671")]
    [TypeLibTypeAttribute((short)0x1040)]
    public interface IOffSiteSynchDlg {
        
        /// <summary>
        /// Show : DISPID=0x1
        /// </summary>
        [DispIdAttribute(1)]
        void Show(
                    int hwndParent);
    }
}
