/*
 * Declares managed views of COM dialog objects so C# code can drive a folder-browse dialog and a
 * document-open dialog through their dual interfaces. Each interface is ComImport with a fixed
 * GUID, so the runtime reaches it through QueryInterface on a COM object and routes every
 * InternalCall member to the unmanaged implementation instead of to C# code. The numbered variants
 * extend the base contracts by inheritance. Every property crosses the COM boundary with the
 * marshalling given on its own accessors.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace IIntegrationDlg
{
    /// <summary>
    /// TypeLibType 4160 is FDispatchable plus FDual, so members can be called through the vtable or
    /// late-bound through IDispatch::Invoke by DispId. The GUID must match the unmanaged interface
    /// or the cast fails, and member order fixes the vtable slot each call uses.
    /// </summary>
    [Guid("F7DF9A29-4C12-11D3-80B7-00C04F610E35"), TypeLibType((short)4160), ComImport]
    public interface IDualBrowseFoldersDlg
    {
        /// <summary>
        /// ParentWnd crosses as a plain 32-bit signed integer, so the caller passes the handle
        /// value already narrowed to int.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Show(int ParentWnd);
        /// <summary>
        /// In a ComImport interface, bool marshals by default as VARIANT_BOOL, where true is -1 and
        /// false is 0 on the unmanaged side.
        /// </summary>
        [DispId(2)]
        bool CloseOnOK { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        /// <summary>
        /// The IDispatch marshalling means the setter needs an object that exposes IDispatch, and
        /// the getter hands back a runtime callable wrapper around the unmanaged object.
        /// </summary>
        [DispId(3)]
        object NRTDMS { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        /// <summary>
        /// UnmanagedType.Struct on an object marshals it as a VARIANT, so this property can carry
        /// strings, numbers or SAFEARRAY-backed arrays, not only dispatch objects.
        /// </summary>
        [DispId(4)]
        object Sessions { [return: MarshalAs(UnmanagedType.Struct)] [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(5)]
        object DestinationObject { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(6)]
        object SelectedSession { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(7)]
        object SelectedDatabase { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(8)]
        object SelectedFolder { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        /// <summary>
        /// The string is passed as a BSTR, and a null string crosses as a null BSTR.
        /// </summary>
        [DispId(9)]
        string SelectedPath { [return: MarshalAs(UnmanagedType.BStr)] [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(10)]
        bool ShowSingleDatabase { [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(11)]
        bool ShowReadWriteFoldersOnly { [DispId(11), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(11), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(12)]
        object SelectedPage { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(12), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(12), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
    }
    /// <summary>
    /// Only Show is redeclared here, and it keeps DispId 1, so a late-bound call by that id reaches
    /// the same dispatch member through either interface.
    /// </summary>
    [Guid("4F260DF1-FE3C-47F9-9D34-2AE93B4CE5CC"), TypeLibType((short)4160), ComImport]
    public interface IDualBrowseFoldersDlg2 : IDualBrowseFoldersDlg
    {
        /// <summary>
        /// The new modifier hides the inherited Show so this interface carries its own declaration
        /// of the method.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        new void Show(int ParentWnd);
    }
    /// <summary>
    /// The document-open contract follows the same pattern, with DispIds 1 through 8 assigned in
    /// declaration order.
    /// </summary>
    [Guid("60C28082-6218-11D2-9051-00A0C975AA49"), TypeLibType((short)4160), ComImport]
    public interface IDualDocOpenDlg
    {
        /// <summary>
        /// hParentWnd is marshalled exactly as ParentWnd is in the folder dialog, as a 32-bit int.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Show(int hParentWnd);
        /// <summary>
        /// Window is a method rather than a property, so it has no setter, and its result returns
        /// as a 32-bit int.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        int Window();
        [DispId(3)]
        bool CloseOnOK { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(4)]
        object NRTDMS { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        /// <summary>
        /// Like Sessions, this is a VARIANT-marshalled object, so the actual value type depends on
        /// what the unmanaged side stores.
        /// </summary>
        [DispId(5)]
        object DocumentList { [return: MarshalAs(UnmanagedType.Struct)] [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(6)]
        bool SingleSel { [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(7)]
        object CommandList { [return: MarshalAs(UnmanagedType.Struct)] [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(8)]
        int CommandSelected { [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }
    /// <summary>
    /// A ComImport interface's vtable holds only the members it declares itself, so all eight
    /// inherited members are redeclared with new, in the same order and with the same DispIds, to
    /// keep their slots ahead of the added members.
    /// </summary>
    [Guid("0C442D30-907E-11D3-80C2-00C04F610E35"), TypeLibType((short)4160), ComImport]
    public interface IDualDocOpenDlg2 : IDualDocOpenDlg
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        new void Show(int hParentWnd);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        new int Window();
        [DispId(3)]
        new bool CloseOnOK { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(4)]
        new object NRTDMS { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(5)]
        new object DocumentList { [return: MarshalAs(UnmanagedType.Struct)] [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(6)]
        new bool SingleSel { [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(7)]
        new object CommandList { [return: MarshalAs(UnmanagedType.Struct)] [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(8)]
        new int CommandSelected { [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        /// <summary>
        /// Although its name sounds like a flag, this property is typed as an IDispatch object, not
        /// a bool.
        /// </summary>
        [DispId(9)]
        object ShowContainedDocuments { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        /// <summary>
        /// AdvancedOptions travels as a VARIANT, so the value passed in has to be something the
        /// marshaller can turn into a VARIANT.
        /// </summary>
        [DispId(10)]
        object AdvancedOptions { [return: MarshalAs(UnmanagedType.Struct)] [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        /// <summary>
        /// Only a setter is declared, so C# code can assign Caption but any attempt to read it
        /// fails to compile.
        /// </summary>
        [DispId(11)]
        string Caption { [DispId(11), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }
    /// <summary>
    /// The third level repeats the whole IDualDocOpenDlg2 member list, DispIds 1 through 11 in the
    /// same order, before adding its own member at DispId 12.
    /// </summary>
    [Guid("11CB3ABB-A56A-11D6-ABF8-00C04F6803D1"), TypeLibType((short)4160), ComImport]
    public interface IDualDocOpenDlg3 : IDualDocOpenDlg2
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        new void Show(int hParentWnd);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        new int Window();
        [DispId(3)]
        new bool CloseOnOK { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(4)]
        new object NRTDMS { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(5)]
        new object DocumentList { [return: MarshalAs(UnmanagedType.Struct)] [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(6)]
        new bool SingleSel { [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(7)]
        new object CommandList { [return: MarshalAs(UnmanagedType.Struct)] [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(8)]
        new int CommandSelected { [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        [DispId(9)]
        new object ShowContainedDocuments { [return: MarshalAs(UnmanagedType.IDispatch)] [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(10)]
        new object AdvancedOptions { [return: MarshalAs(UnmanagedType.Struct)] [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(11)]
        new string Caption { [DispId(11), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// FilterAppType is also write-only and crosses as a BSTR, matching how Caption is passed.
        /// </summary>
        [DispId(12)]
        string FilterAppType { [DispId(12), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }
}
