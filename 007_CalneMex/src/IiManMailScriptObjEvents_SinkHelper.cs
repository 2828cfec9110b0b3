/*
 * Receives the mail script object's event callbacks and forwards each one to a stored managed
 * delegate. Each of the three callbacks checks its own field and returns silently when no handler
 * is set, so an unsubscribed event is ignored rather than raising a null reference error.
 */
namespace CalneMex
{
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IiManMailScriptObjEvents_SinkHelper : CalneMex.IiManMailScriptObjEvents
    {
        
        public CalneMex.IiManMailScriptObjEvents_OnSendEventHandler m_OnSendDelegate;
        
        public CalneMex.IiManMailScriptObjEvents_OnOpenEventHandler m_OnOpenDelegate;
        
        public CalneMex.IiManMailScriptObjEvents_OnCloseEventHandler m_OnCloseDelegate;
        
        public int m_dwCookie;
        
        public void OnSend()
        {
            if ((this.m_OnSendDelegate != null))
            {
                this.m_OnSendDelegate();
            }
        }
        
        public void OnOpen()
        {
            if ((this.m_OnOpenDelegate != null))
            {
                this.m_OnOpenDelegate();
            }
        }
        
        public void OnClose()
        {
            if ((this.m_OnCloseDelegate != null))
            {
                this.m_OnCloseDelegate();
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can create a sink; it starts with no handlers
        /// attached and a zero cookie.
        /// </summary>
        internal IiManMailScriptObjEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnSendDelegate = null;
            this.m_OnOpenDelegate = null;
            this.m_OnCloseDelegate = null;
        }
    }
}
