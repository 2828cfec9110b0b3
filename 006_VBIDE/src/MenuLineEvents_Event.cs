namespace VBIDE
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Managed event view of MenuLineEvents; the provider advises the source's connection point.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(MenuLineEvents), typeof(MenuLineEvents_EventProvider)), TypeLibType((short) 0x10)]
    public interface MenuLineEvents_Event
    {
        event MenuLineEvents_AfterClickEventHandler AfterClick;
    }
}
