/*
 * Declares a COM-imported options dialog class. Its only member, Show, goes straight to the COM
 * object with the parent window handle as an int, and unlike the sync dialog class it declares no
 * events.
 */
namespace MiviTor {
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    [ComImportAttribute()]
    [GuidAttribute("2221B892-8085-4986-BFAA-9005E77B6819")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(((short)(2)))]
    public class OffsiteSyncOptionsDlgClass : IOffsiteSyncOptionsDlg, OffsiteSyncOptionsDlg {
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Show(int hwndParent);
    }
}
