namespace VBIDE
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Managed event view of ProjectTemplateEvents; the provider advises the source's connection point.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(ProjectTemplateEvents), typeof(ProjectTemplateEvents_EventProvider)), TypeLibType((short) 0x10)]
    public interface ProjectTemplateEvents_Event
    {
        event ProjectTemplateEvents_CheckInEventHandler CheckIn;
        event ProjectTemplateEvents_CheckOutEventHandler CheckOut;
        event ProjectTemplateEvents_FetchEventHandler Fetch;
        event ProjectTemplateEvents_UncheckOutEventHandler UncheckOut;
    }
}
