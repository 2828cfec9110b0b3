/*
 * Receives calls from the connection point and passes each one to the matching delegate field,
 * which the event provider fills in after advising the sink.
 */
namespace VBIDE
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Sink advised on the connection point; forwards each event to the delegate set for it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class ProjectTemplateEvents_SinkHelper : ProjectTemplateEvents
    {
        /// <summary>
        /// Each add in the provider sets exactly one of these four fields on a new sink, and the
        /// other three stay null.
        /// </summary>
        public ProjectTemplateEvents_CheckInEventHandler m_CheckInDelegate;
        public ProjectTemplateEvents_CheckOutEventHandler m_CheckOutDelegate;
        public ProjectTemplateEvents_FetchEventHandler m_FetchDelegate;
        public ProjectTemplateEvents_UncheckOutEventHandler m_UncheckOutDelegate;
        /// <summary>
        /// Cookie returned by Advise, kept so the provider can unadvise this particular sink later.
        /// </summary>
        public int m_dwCookie;

        internal ProjectTemplateEvents_SinkHelper()
        {
        }

        public void CheckIn()
        {
            // With this check, events this sink holds no delegate for, and calls that arrive
            // before the delegate is set, do nothing.
            if (this.m_CheckInDelegate != null)
            {
                this.m_CheckInDelegate();
            }
        }

        public void CheckOut()
        {
            if (this.m_CheckOutDelegate != null)
            {
                this.m_CheckOutDelegate();
            }
        }

        public void Fetch()
        {
            if (this.m_FetchDelegate != null)
            {
                this.m_FetchDelegate();
            }
        }

        public void UncheckOut()
        {
            if (this.m_UncheckOutDelegate != null)
            {
                this.m_UncheckOutDelegate();
            }
        }
    }
}
