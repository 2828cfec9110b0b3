namespace MiviTor {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// OffSiteExportCmd Interface
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("0EE5DD79-5397-4128-8B93-58F0CC5E9152")]
    [TypeLibTypeAttribute((short)0x4100)]
    [CoClassAttribute(typeof(OffSiteExportCmdClass))]
    public interface OffSiteExportCmd : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink {
    }
}
