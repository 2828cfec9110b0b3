/*
 * Declares two empty interfaces that share one GUID. They give the command event interface a name
 * in managed code without exposing any member.
 */
namespace MiviTor {
    using System.Runtime.InteropServices;
    using MiviTor;
    using LanbeTor;
    using System.Runtime.InteropServices.ComTypes;
    
    
    [ComImportAttribute()]
    [GuidAttribute("B843950B-8A28-41D6-A17D-9A165D2A8AF7")]
    [TypeLibTypeAttribute((short)0x0002)]
    public interface _ICommandEvents_Event {
    }
    
    [InterfaceTypeAttribute((short)0x0002)]
    [GuidAttribute("B843950B-8A28-41D6-A17D-9A165D2A8AF7")]
    [TypeLibTypeAttribute((short)0x0200)]
    public interface _ICommandEvents {
    }
}
