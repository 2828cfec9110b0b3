namespace MiviTor {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// FreezeDocumentCmd Interface
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("DDCC8755-7301-42E1-8501-743C104CDF34")]
    [TypeLibTypeAttribute((short)0x4100)]
    [CoClassAttribute(typeof(FreezeDocumentCmdClass))]
    public interface FreezeDocumentCmd : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink {
    }
}
