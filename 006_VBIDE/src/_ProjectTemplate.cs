/*
 * Declares calls on the project template object, each bound by its DispId: file, component and
 * reference changes, toolbox additions, form templates, property storage by section and key, and a
 * ConnectEvents and DisconnectEvents pair. Strings cross as BSTRs and optional arguments as
 * VARIANTs.
 */
namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Default interface of ProjectTemplateClass. Its GUID is not carried by these declarations.
    /// </summary>
    [TypeLibType((short) 0x1050)]
    public interface _ProjectTemplate
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x65)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string AddFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(0x66), MethodImpl(MethodImplOptions.InternalCall)]
        bool RemoveComponent([In, MarshalAs(UnmanagedType.Interface)] Component Comp, [In] bool Save);
        /// <summary>
        /// All four arguments are optional VARIANTs, and C# passes an omitted one as Type.Missing.
        /// </summary>
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall)]
        void AddReference([In, Optional, MarshalAs(UnmanagedType.Struct)] object Guid, [In, Optional, MarshalAs(UnmanagedType.Struct)] object VerMajor, [In, Optional, MarshalAs(UnmanagedType.Struct)] object VerMinor, [In, Optional, MarshalAs(UnmanagedType.Struct)] object FileName);
        /// <summary>
        /// Unlike AddReference, the version here is two required shorts and only FileName is
        /// optional.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68)]
        void AddToolboxTypelib([In, MarshalAs(UnmanagedType.BStr)] string Guid, [In] short MajorVersion, [In] short MinorVersion, [In, Optional, MarshalAs(UnmanagedType.Struct)] object FileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x69)]
        void AddToolboxProgID([In, MarshalAs(UnmanagedType.BStr)] string ProgId, [In, Optional, MarshalAs(UnmanagedType.Struct)] object FileName);
        [DispId(0x6a), MethodImpl(MethodImplOptions.InternalCall)]
        void AddToolboxVBX([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(0x6b), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        FormTemplate AddFormTemplate();
        [DispId(0x6c), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        FormTemplate AddMDIFormTemplate();
        /// <summary>
        /// WriteProperty and ReadProperty address a value by Section and Key strings; the COM
        /// object decides what ReadProperty returns for a key never written.
        /// </summary>
        [DispId(0x6f), MethodImpl(MethodImplOptions.InternalCall)]
        void WriteProperty([In, MarshalAs(UnmanagedType.BStr)] string Section, [In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x70)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ReadProperty([In, MarshalAs(UnmanagedType.BStr)] string Section, [In, MarshalAs(UnmanagedType.BStr)] string Key);
        /// <summary>
        /// pdspSink must be exposable as IDispatch, and the returned int is the type
        /// DisconnectEvents takes as hConnection.
        /// </summary>
        [DispId(0x71), MethodImpl(MethodImplOptions.InternalCall)]
        int ConnectEvents([In, MarshalAs(UnmanagedType.IDispatch)] object pdspSink);
        [DispId(0x72), MethodImpl(MethodImplOptions.InternalCall)]
        void DisconnectEvents([In] int hConnection);
    }
}
