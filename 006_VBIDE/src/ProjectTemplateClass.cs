/*
 * Declares the COM class behind a project template. Through it, managed code adds files,
 * references, toolbox entries and form templates, removes components, and reads or writes stored
 * properties. Every method is an extern InternalCall forwarded by DispId, so all behaviour lives
 * in the COM object. The four events come from the ProjectTemplateEvents interface named in
 * ComSourceInterfaces, and ConnectEvents and DisconnectEvents pair up through an int handle.
 */
namespace VBIDE
{
    using System;
    using System.ComponentModel;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComSourceInterfaces("VBIDE.ProjectTemplateEvents\0\0"), ClassInterface((short) 0), TypeLibType(0x12), Guid("32CDF9E0-1602-11CE-BFDC-08002B2B8CDA"), DefaultMember("ActiveForm"), ComImport]
    public class ProjectTemplateClass : _ProjectTemplate, ProjectTemplate, ProjectTemplateEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x65)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string AddFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// RemoveComponent takes a Save flag alongside the component and returns a bool from the
        /// COM side.
        /// </summary>
        [DispId(0x66), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool RemoveComponent([In, MarshalAs(UnmanagedType.Interface)] Component Comp, [In] bool Save);
        /// <summary>
        /// All four AddReference arguments are Optional objects marshalled as VARIANT structs, so a
        /// caller may leave any of them out.
        /// </summary>
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddReference([In, Optional, MarshalAs(UnmanagedType.Struct)] object Guid, [In, Optional, MarshalAs(UnmanagedType.Struct)] object VerMajor, [In, Optional, MarshalAs(UnmanagedType.Struct)] object VerMinor, [In, Optional, MarshalAs(UnmanagedType.Struct)] object FileName);
        /// <summary>
        /// Unlike AddReference, this method requires the typelib GUID as a string and the two
        /// version parts as shorts. Only FileName is optional.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68)]
        public virtual extern void AddToolboxTypelib([In, MarshalAs(UnmanagedType.BStr)] string Guid, [In] short MajorVersion, [In] short MinorVersion, [In, Optional, MarshalAs(UnmanagedType.Struct)] object FileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x69)]
        public virtual extern void AddToolboxProgID([In, MarshalAs(UnmanagedType.BStr)] string ProgId, [In, Optional, MarshalAs(UnmanagedType.Struct)] object FileName);
        [DispId(0x6a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddToolboxVBX([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(0x6b), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern FormTemplate AddFormTemplate();
        [DispId(0x6c), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern FormTemplate AddMDIFormTemplate();
        [DispId(0x6f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void WriteProperty([In, MarshalAs(UnmanagedType.BStr)] string Section, [In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);
        /// <summary>
        /// ReadProperty takes the same Section and Key strings as WriteProperty, without the Value,
        /// and returns the result as a BStr.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x70)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReadProperty([In, MarshalAs(UnmanagedType.BStr)] string Section, [In, MarshalAs(UnmanagedType.BStr)] string Key);
        /// <summary>
        /// The int returned here is the handle that DisconnectEvents expects for the same sink.
        /// </summary>
        [DispId(0x71), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int ConnectEvents([In, MarshalAs(UnmanagedType.IDispatch)] object pdspSink);
        [DispId(0x72), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DisconnectEvents([In] int hConnection);
        /// <summary>
        /// These events are extern. Adding or removing a handler is wired by the runtime to the COM
        /// connection point for ProjectTemplateEvents.
        /// </summary>
        public virtual extern event ProjectTemplateEvents_CheckInEventHandler CheckIn;
        public virtual extern event ProjectTemplateEvents_CheckOutEventHandler CheckOut;
        public virtual extern event ProjectTemplateEvents_FetchEventHandler Fetch;
        public virtual extern event ProjectTemplateEvents_UncheckOutEventHandler UncheckOut;
    }
}
