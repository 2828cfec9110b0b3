/*
 * Exposes OnSend, OnOpen and OnClose as .NET events, and adding or removing a handler goes through
 * IiManMailScriptObjEvents_EventProvider, which connects to the COM object's event source.
 */
namespace CalneMex
{
    /// <summary>
    /// Managed event view of IiManMailScriptObjEvents; the provider advises the connection point.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    [global::System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(global::CalneMex.IiManMailScriptObjEvents), typeof(global::CalneMex.IiManMailScriptObjEvents_EventProvider))]
    public interface IiManMailScriptObjEvents_Event
    {
        /// <summary>
        /// The interface only declares the events; the provider type named in the attribute handles
        /// each add and remove.
        /// </summary>
        event global::CalneMex.IiManMailScriptObjEvents_OnSendEventHandler OnSend;
        
        event global::CalneMex.IiManMailScriptObjEvents_OnOpenEventHandler OnOpen;
        
        event global::CalneMex.IiManMailScriptObjEvents_OnCloseEventHandler OnClose;
    }
}
