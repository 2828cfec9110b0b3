namespace MiviTor {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// IConnectServersDlg Interface
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("D7E9C6E7-6046-43E9-BB9C-C9CFE18555A7")]
    [TypeLibTypeAttribute((short)0x1040)]
    public interface IConnectServersDlg {
        
        /// <summary>
        /// Show : DISPID=0x1
        /// </summary>
        [DispIdAttribute(1)]
        void Show(
                    int hwndParent);
        
        /// <summary>
        /// Cleanup : DISPID=0x4
        /// </summary>
        [DispIdAttribute(4)]
        void Cleanup();
    }
}
