namespace MiviTor {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// IOffsiteSyncOptionsDlg Interface
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("A8772BCC-EBB0-4233-87AB-704386B4DFBE")]
    [TypeLibTypeAttribute((short)0x1040)]
    public interface IOffsiteSyncOptionsDlg {
        
        /// <summary>
        /// Show : DISPID=0x1
        /// </summary>
        [DispIdAttribute(1)]
        void Show(
                    int hwndParent);
    }
}
