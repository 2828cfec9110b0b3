/*
 * Declares managed views of COM dialog objects so that .NET code can create them, set their
 * properties, show them and subscribe to their events. Interfaces marked ComImport with FDual can
 * be called through either their vtable or IDispatch. The runtime forwards every call by DispId,
 * and no method body here runs managed code. The coclasses marked FCanCreate can be created with
 * new, which makes the runtime create the matching COM object. Their extern events are connected
 * to that object's outgoing source interface, which then calls back through delegates such as the
 * ones declared first. A typical caller subscribes to events, sets properties and then calls Show
 * with a parent window.
 */
namespace IIntegrationDlg
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    /// <summary>
    /// The six delegates below match the shape of the OnOK, OnCancel and OnInitDialog methods of
    /// _IAddToFavoritesDlgEvents and _IBrowseFoldersDlgEvents. Each gets one IDispatch-marshalled
    /// object from the dialog, which arrives in .NET as a COM object. ComVisible(false) keeps them
    /// out of anything exported to COM, because they are only ever used as managed event handler
    /// types.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IAddToFavoritesDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IAddToFavoritesDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IAddToFavoritesDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IBrowseFoldersDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IBrowseFoldersDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IBrowseFoldersDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Document-open dialog interface that adds configuration properties to IDualDocOpenDlg3. Each
    /// member has a fixed DispId, and callers that bind late through IDispatch depend on it.
    /// Renumbering one would send calls to a different property on the COM side.
    /// </summary>
    [ComImport, Guid("9B8B9506-D145-4E02-9B39-86DD58AF415F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation)]
    public interface IDualDocOpenDlg4 : IDualDocOpenDlg3
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means the runtime supplies the body by calling
        /// into the COM object. Any HRESULT failure comes back to the caller as an exception, not
        /// as a return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Show(int hParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
        /// <summary>
        /// Getter and setter share DispId 3, as COM property get and put do, so the attribute must
        /// match on the property and on both accessors.
        /// </summary>
        [DispId(3)]
        bool CloseOnOK { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)] [param: In] set; }
        /// <summary>
        /// Marshalled as IDispatch, so anything assigned must be a COM-visible object; the dialog
        /// receives it as an automation interface pointer.
        /// </summary>
        [DispId(4)]
        object NRTDMS { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] [return: MarshalAs(UnmanagedType.IDispatch)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        /// <summary>
        /// UnmanagedType.Struct marshals the object as a VARIANT, so arrays, strings or numbers can
        /// pass through. The shape the dialog expects is decided on the COM side.
        /// </summary>
        [DispId(5)]
        object DocumentList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(6)]
        bool SingleSel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] [param: In] set; }
        [DispId(7)]
        object CommandList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        /// <summary>
        /// Typed as int here, whereas IPortableDualDocOpenDlg declares a property of the same name
        /// as a VARIANT object. Code shared across both interfaces cannot treat the value the same
        /// way.
        /// </summary>
        [DispId(8)]
        int CommandSelected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] [param: In] set; }
        [DispId(9)]
        object ShowContainedDocuments { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)] [return: MarshalAs(UnmanagedType.IDispatch)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(10)]
        object AdvancedOptions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        /// <summary>
        /// Set-only: only a put accessor is declared, so Caption and FilterAppType can be assigned
        /// from .NET but not read back through this interface. The strings travel as BSTRs.
        /// </summary>
        [DispId(11)]
        string Caption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(12)]
        string FilterAppType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Get-only VARIANT, so PelveVioContentList can be read but never assigned through this
        /// interface.
        /// </summary>
        [DispId(13)]
        object PelveVioContentList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)] [return: MarshalAs(UnmanagedType.Struct)] get; }
        [DispId(14)]
        string DefaultLocation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    /// <summary>
    /// Extends IDualDocOpenDlg4 and redeclares only Show and Window, keeping DispIds 1 and 2. In C#
    /// these hide the inherited members of the same name for callers typed as IDualDocOpenDlg5. The
    /// remaining properties are reached through the base interface.
    /// </summary>
    [ComImport]
    [Guid("6AD1062A-996D-4F4A-B974-179C8609B137")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation)]
    public interface IDualDocOpenDlg5 : IDualDocOpenDlg4
    {
        /// <summary>
        /// Same DispId as the base declaration, so a late-bound call by DispId reaches the same COM
        /// method whichever interface type the caller holds.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Show(int hParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
    }

    /// <summary>
    /// Interface with a single Show method. It has no Window or property members, so a caller can
    /// only display this dialog and cannot read a window value or configure it through this type.
    /// </summary>
    [ComImport, Guid("3B4C3022-203A-41A0-9069-2FCB60737B82"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation)]
    public interface IDualFavoritesDlg
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Show(int ParentWnd);
    }

    /// <summary>
    /// Same shape as IDualFavoritesDlg but with its own interface GUID, so the two are not
    /// interchangeable when casting a COM object. Each cast is a QueryInterface for that specific
    /// GUID.
    /// </summary>
    [Guid("2660FC53-4370-4E83-B45C-1516E677A0F0"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation), ComImport]
    public interface IDualOrganizeFavoritesDlg
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show(int ParentWnd);
    }

    /// <summary>
    /// Default interface of ImportLinksDlgClass. Show displays the dialog with the given parent,
    /// and Window returns an int from the COM object.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation), Guid("917932D1-FFCF-11D5-BB9A-00C04F610D7A")]
    public interface IImportLinksDlg
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show(int hParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
    }

    /// <summary>
    /// Base interface for the portable document-open dialog. It takes a PortableSession where
    /// IDualDocOpenDlg4 takes NRTDMS, and both use DispId 4.
    /// </summary>
    [Guid("26CC9573-C84C-11D2-8314-00A0C932328D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation), ComImport]
    public interface IPortableDualDocOpenDlg
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show(int ParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
        [DispId(3)]
        bool CloseOnOK { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)] [param: In] set; }
        /// <summary>
        /// Assigned objects must be COM-visible, because the value is marshalled as an IDispatch
        /// pointer.
        /// </summary>
        [DispId(4)]
        object PortableSession { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.IDispatch)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        [DispId(5)]
        object DocumentList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(6)]
        bool SingleSel { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] [param: In] set; }
        [DispId(7)]
        object CommandList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        /// <summary>
        /// Unlike the int-typed CommandSelected of IDualDocOpenDlg4, this is a VARIANT object. A
        /// caller must unbox or convert whatever value the COM object returns.
        /// </summary>
        [DispId(8)]
        object CommandSelected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
    }

    /// <summary>
    /// Adds no members beyond redeclaring Show and Window with the same DispIds. Its distinct GUID
    /// lets a caller QueryInterface for it separately from IPortableDualDocOpenDlg.
    /// </summary>
    [Guid("5C079309-A56A-11D6-ABF8-00C04F6803D1"), ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation)]
    public interface IPortableDualDocOpenDlg2 : IPortableDualDocOpenDlg
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Show(int ParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
    }

    [Guid("6A59C0D9-A14E-11D4-B969-00C04F093D23"), ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation)]
    public interface ISaveEmailDlg
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Show(int hParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
    }

    [ComImport, Guid("587B3A5D-5D38-4379-B2A0-6262F2EDF9C1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation)]
    public interface ISendOptionsDlg
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Show(int hParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        int Window();
    }

    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FOleAutomation), ComImport, Guid("57457701-A41C-4A3B-B56B-1F6D94C60FCE")]
    public interface ITreeViewOptionsDlgObj
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Show(int hParentWnd);
    }

    /// <summary>
    /// Creatable coclass: new ImportLinksDlgClass() makes the runtime create the COM object
    /// registered under this class GUID. ClassInterface None means no extra class interface is
    /// generated, so callers use the implemented interfaces. ComSourceInterfaces names the outgoing
    /// event interface by full type name; the string ends in a double null terminator, as the
    /// attribute's list format requires.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("968F7685-FFD0-11D5-BB9A-00C04F610D7A"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("IIntegrationDlg._IImportLinksDlgEvents\0\0"), ComImport]
    public class ImportLinksDlgClass : IImportLinksDlg, ImportLinksDlg, _IImportLinksDlgEvents_Event
    {
        /// <summary>
        /// Virtual extern with no body; the runtime dispatches the call to the COM object, as on
        /// the interface.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show(int hParentWnd);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Window();
        /// <summary>
        /// Adding or removing a handler on these extern events makes the runtime connect to or
        /// disconnect from the COM object's connection point for the source interface. Handlers
        /// then run when the object fires the matching DispId.
        /// </summary>
        public virtual extern event _IImportLinksDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IImportLinksDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IImportLinksDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Coclass for IDualOrganizeFavoritesDlg with the same creation and event-wiring rules as
    /// ImportLinksDlgClass. It only exposes Show, since the interface declares no Window.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("A7326E15-BE23-4806-AD1A-8130158C3C62"), ComSourceInterfaces("IIntegrationDlg._IOrganizeFavoritesDlgEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class OrganizeFavoritesDlgClass : IDualOrganizeFavoritesDlg, OrganizeFavoritesDlg, _IOrganizeFavoritesDlgEvents_Event
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show(int ParentWnd);
        public virtual extern event _IOrganizeFavoritesDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IOrganizeFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _IOrganizeFavoritesDlgEvents_OnCancelEventHandler OnCancel;
    }

    /// <summary>
    /// Coclass that implements both IPortableDualDocOpenDlg2 and its base IPortableDualDocOpenDlg.
    /// Because the derived interface redeclares Show and Window, C# treats them as separate
    /// interface members, and the class has to provide each.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("26CC9577-C84C-11D2-8314-00A0C932328D"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("IIntegrationDlg._IPortableDocOpenDlgEvents\0\0"), ComImport]
    public class PortableDocOpenDlgClass : IPortableDualDocOpenDlg2, PortableDocOpenDlg, _IPortableDocOpenDlgEvents_Event, IPortableDualDocOpenDlg
    {
        /// <summary>
        /// These public members serve IPortableDualDocOpenDlg2 and direct calls on the class; the
        /// explicit implementations below take precedence for calls made through
        /// IPortableDualDocOpenDlg.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show(int ParentWnd);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Window();

        /// <summary>
        /// Explicit implementations: these members, including all the properties below, can only be
        /// reached by casting the object to IPortableDualDocOpenDlg. The class itself exposes no
        /// public CloseOnOK, PortableSession or other property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern void IPortableDualDocOpenDlg.Show(int ParentWnd);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IPortableDualDocOpenDlg.Window();
        /// <summary>
        /// The marshalling attributes repeat those on the interface, so values cross to COM the
        /// same way whether the call is late- or early-bound.
        /// </summary>
        extern bool IPortableDualDocOpenDlg.CloseOnOK { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        extern object IPortableDualDocOpenDlg.PortableSession { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.IDispatch)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.IDispatch)] set; }
        extern object IPortableDualDocOpenDlg.DocumentList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        extern bool IPortableDualDocOpenDlg.SingleSel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        extern object IPortableDualDocOpenDlg.CommandList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        extern object IPortableDualDocOpenDlg.CommandSelected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        /// <summary>
        /// Declared on the class for the source interface named in its ComSourceInterfaces
        /// attribute; subscribing opens the connection point and unsubscribing closes it.
        /// </summary>
        public virtual extern event _IPortableDocOpenDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IPortableDocOpenDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IPortableDocOpenDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Coclass for ISaveEmailDlg, with Show and Window plus OK, cancel and init-dialog events.
    /// Creation and event wiring work as for ImportLinksDlgClass.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, Guid("6A59C0DA-A14E-11D4-B969-00C04F093D23"), ComSourceInterfaces("IIntegrationDlg._ISaveEmailDlgEvents\0\0")]
    public class SaveEmailDlgClass : ISaveEmailDlg, SaveEmailDlg, _ISaveEmailDlgEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Show(int hParentWnd);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Window();
        public virtual extern event _ISaveEmailDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _ISaveEmailDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _ISaveEmailDlgEvents_OnCancelEventHandler OnCancel;
    }

    /// <summary>
    /// Coclass for ISendOptionsDlg, with the same members and event wiring as SaveEmailDlgClass but
    /// its own class GUID and source interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("FCA03F43-07D2-4CA6-A427-1037C8355D90"), ComImport, ComSourceInterfaces("IIntegrationDlg._ISendOptionsDlgEvents\0\0")]
    public class SendOptionsDlgClass : ISendOptionsDlg, SendOptionsDlg, _ISendOptionsDlgEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Show(int hParentWnd);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Window();
        public virtual extern event _ISendOptionsDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _ISendOptionsDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ISendOptionsDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Pure dispinterface (InterfaceIsIDispatch): the dialog calls these methods through
    /// IDispatch::Invoke by DispId, so OnOK is 1, OnCancel 2 and OnInitDialog 3. Changing a DispId
    /// would route events to the wrong handler.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FOleAutomation), Guid("85D0B2E5-86CE-49EA-889F-C70B3C3A6128")]
    public interface _IAddToFavoritesDlgEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Same three-event dispinterface layout as _IAddToFavoritesDlgEvents under a different GUID.
    /// Its methods match the _IBrowseFoldersDlgEvents delegates declared at the top.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FOleAutomation), Guid("F7DF9A28-4C12-11D3-80B7-00C04F610E35"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport]
    public interface _IBrowseFoldersDlgEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
