/*
 * Parameterless delegate type for handlers attached to the OnSend event.
 */
namespace CalneMex
{
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IiManMailScriptObjEvents_OnSendEventHandler();
}
