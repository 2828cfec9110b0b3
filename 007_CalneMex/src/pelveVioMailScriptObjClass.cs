/*
 * Binds to the creatable COM class behind the mail script object, so creating an instance creates
 * the COM object identified by its GUID. Send, Open and Close are extern and forward to that
 * object, and the three extern events let managed code subscribe to the callbacks of the events
 * interface named in ComSourceInterfaces.
 */
namespace CalneMex
{
    
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.ComSourceInterfacesAttribute("CalneMex.IiManMailScriptObjEvents\0\0")]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [global::System.Runtime.InteropServices.GuidAttribute("6BDA3EC7-4908-11D7-81D4-00C04F790E87")]
    public class pelveVioMailScriptObjClass : CalneMex.IiManMailScriptObj, CalneMex.pelveVioMailScriptObj, CalneMex.IiManMailScriptObjEvents_Event
    {
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Send();
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Open();
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Close();
        
        /// <summary>
        /// Handlers added here run only when the COM object fires the matching callback.
        /// </summary>
        public virtual extern event global::CalneMex.IiManMailScriptObjEvents_OnSendEventHandler OnSend;
        
        public virtual extern event global::CalneMex.IiManMailScriptObjEvents_OnOpenEventHandler OnOpen;
        
        public virtual extern event global::CalneMex.IiManMailScriptObjEvents_OnCloseEventHandler OnClose;
    }
}
