/*
 * Declares the COM class for a single menu line. Its AfterClick event is sourced from the
 * MenuLineEvents interface named in ComSourceInterfaces.
 */
namespace VBIDE
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComSourceInterfaces("VBIDE.MenuLineEvents\0\0"), Guid("EF404E1B-EDA6-101A-8DAF-00DD010F7EBB"), TypeLibType(0x12), ClassInterface((short) 0), DefaultMember("Caption"), ComImport]
    public class MenuLineClass : _MenuLine, MenuLine, MenuLineEvents_Event
    {
        /// <summary>
        /// ConnectEvents returns an int handle, and DisconnectEvents takes that same handle to end
        /// the sink connection. Keep the handle until you disconnect.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68)]
        public virtual extern int ConnectEvents([In, MarshalAs(UnmanagedType.IDispatch)] object pdspSink);
        [DispId(0x69), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DisconnectEvents([In] int hConnection);
        public virtual extern event MenuLineEvents_AfterClickEventHandler AfterClick;
    }
}
