namespace VBIDE
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Sink advised on the connection point; forwards each event to the delegate set for it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class MenuLineEvents_SinkHelper : MenuLineEvents
    {
        public MenuLineEvents_AfterClickEventHandler m_AfterClickDelegate;
        public int m_dwCookie;

        internal MenuLineEvents_SinkHelper()
        {
        }

        public void AfterClick()
        {
            if (this.m_AfterClickDelegate != null)
            {
                this.m_AfterClickDelegate();
            }
        }
    }
}
