/*
 * Declares managed bindings for a set of COM dialogs, so managed code can create them, set their
 * options, show them and receive their button events. Every member is extern, so the runtime
 * carries each call into the COM object and no managed body runs. A caller can set properties
 * through one of the numbered interface views of the document-open dialog, call Show with a parent
 * window value, and subscribe to OnOK, OnCancel or OnInitDialog, which arrive through the event
 * interface named on each class. Each numbered view repeats the earlier members and adds a few, so
 * casting the same object to a higher number reaches more properties. The four interfaces at the
 * end share one shape: Show plus Window under fixed dispatch IDs.
 */
namespace IIntegrationDlg
{
using System.Runtime.InteropServices;

/// <summary>
/// ComImport with this GUID as the class ID makes new DocOpenDlgClass() ask COM to create the
/// object registered under that ID, so the GUID must match the registration. TypeLibType 2 is
/// TypeLibTypeFlags.FCanCreate. ClassInterface 0 is ClassInterfaceType.None, so no class interface
/// is produced and callers work through the listed interfaces. The ComSourceInterfaces string names
/// a single event interface and ends with the double null that the list format requires.
/// </summary>
[ComImport()]
[System.Runtime.InteropServices.TypeLibType((short)2)]
[System.Runtime.InteropServices.Guid("60C28083-6218-11D2-9051-00A0C975AA49")]
[System.Runtime.InteropServices.ClassInterface((short)0)]
[System.Runtime.InteropServices.ComSourceInterfaces("IIntegrationDlg._IDocOpenDlgEvents\0\0")]
public class DocOpenDlgClass : IDualDocOpenDlg5, DocOpenDlg, _IDocOpenDlgEvents_Event, IDualDocOpenDlg, IDualDocOpenDlg2, IDualDocOpenDlg3, IDualDocOpenDlg4
{
    
    /// <summary>
    /// Show uses DispId 1 for late-bound callers. With an extern body and InternalCall, the runtime
    /// forwards the call to the COM object, and a failure HRESULT comes back as an exception rather
    /// than a return value.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    public virtual extern void Show(int hParentWnd);

    /// <summary>
    /// Window takes no arguments and returns a 4-byte int from the COM object under DispId 2. Every
    /// Show and Window pair in this file uses the same two IDs, and they must agree with the type
    /// library for IDispatch calls to resolve.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(2)]
    public virtual extern int Window();

    #region IDualDocOpenDlg Members
    
    /// <summary>
    /// An explicit implementation is reached only through a reference of that interface type. Each
    /// version's block maps to that interface's own entry points on the same COM object, so the
    /// cast a caller uses decides which block a call goes through.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

    extern void IDualDocOpenDlg.Show(int hParentWnd);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

    extern int IDualDocOpenDlg.Window();

    /// <summary>
    /// CloseOnOK is read and written directly on the COM object, and no managed field holds it, so
    /// a read returns whatever the object reports at that moment.
    /// </summary>
    extern bool IDualDocOpenDlg.CloseOnOK
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        get;

        // [In] marks the assigned value as passed one way into the COM object, with nothing copied
        // back to the caller.
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        
        set;
    }

    /// <summary>
    /// NRTDMS is marshalled as an IDispatch pointer in both directions. An assigned managed object
    /// is handed to COM through its IDispatch interface, and the getter returns a runtime wrapper
    /// around the pointer the object holds.
    /// </summary>
    extern object IDualDocOpenDlg.NRTDMS
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    /// <summary>
    /// UnmanagedType.Struct on an object member means a VARIANT. DocumentList can therefore carry a
    /// string, number, array or interface, and the declaration does not fix which shape the COM
    /// object accepts.
    /// </summary>
    extern object IDualDocOpenDlg.DocumentList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    /// <summary>
    /// SingleSel is a plain bool property passed by value to and from the COM object.
    /// </summary>
    extern bool IDualDocOpenDlg.SingleSel
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        
        set;
    }

    /// <summary>
    /// CommandList travels as a VARIANT, like DocumentList, so the same rule applies: the managed
    /// type of the value decides the VARIANT type the COM object receives.
    /// </summary>
    extern object IDualDocOpenDlg.CommandList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    /// <summary>
    /// CommandSelected has no MarshalAs, so it moves as a 4-byte integer in both directions.
    /// </summary>
    extern int IDualDocOpenDlg.CommandSelected
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    #endregion

    #region IDualDocOpenDlg2 Members

    /// <summary>
    /// IDualDocOpenDlg2 repeats every IDualDocOpenDlg member and adds ShowContainedDocuments,
    /// AdvancedOptions and a write-only Caption. Code holding only an IDualDocOpenDlg reference
    /// must cast to reach the additions.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    extern void IDualDocOpenDlg2.Show(int hParentWnd);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    extern int IDualDocOpenDlg2.Window();

    /// <summary>
    /// The getter and setter behave as in the first view but are bound to this interface's entry
    /// points.
    /// </summary>
    extern bool IDualDocOpenDlg2.CloseOnOK
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    extern object IDualDocOpenDlg2.NRTDMS
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    extern object IDualDocOpenDlg2.DocumentList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern bool IDualDocOpenDlg2.SingleSel
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    extern object IDualDocOpenDlg2.CommandList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern int IDualDocOpenDlg2.CommandSelected
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    /// <summary>
    /// ShowContainedDocuments travels as an IDispatch pointer, unlike DocumentList and CommandList,
    /// which travel as VARIANTs. A value assigned here must be passable as a dispatch interface.
    /// </summary>
    extern object IDualDocOpenDlg2.ShowContainedDocuments
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    /// <summary>
    /// AdvancedOptions travels as a VARIANT. On read, a VT_EMPTY result arrives as null, so callers
    /// should handle null before using it.
    /// </summary>
    extern object IDualDocOpenDlg2.AdvancedOptions
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }


    /// <summary>
    /// Caption has only a setter, so managed code can assign the text as a BSTR but cannot read it
    /// back through this interface. A null string is passed as a null BSTR.
    /// </summary>
    extern string IDualDocOpenDlg2.Caption
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    #endregion


    #region IDualDocOpenDlg3 Members

    /// <summary>
    /// IDualDocOpenDlg3 keeps all IDualDocOpenDlg2 members and adds only FilterAppType.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

    extern void IDualDocOpenDlg3.Show(int hParentWnd);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

    extern int IDualDocOpenDlg3.Window();

    extern bool IDualDocOpenDlg3.CloseOnOK
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        
        set;
    }

    extern object IDualDocOpenDlg3.NRTDMS
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    extern object IDualDocOpenDlg3.DocumentList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern bool IDualDocOpenDlg3.SingleSel
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        
        set;
    }

    extern object IDualDocOpenDlg3.CommandList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern int IDualDocOpenDlg3.CommandSelected
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    extern object IDualDocOpenDlg3.ShowContainedDocuments
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    extern object IDualDocOpenDlg3.AdvancedOptions
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern string IDualDocOpenDlg3.Caption
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    /// <summary>
    /// FilterAppType is write-only, like Caption: a BSTR goes into the COM object and no getter
    /// exists to confirm what it stored.
    /// </summary>
    extern string IDualDocOpenDlg3.FilterAppType
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]

        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    #endregion

    #region IDualDocOpenDlg4 Members

    /// <summary>
    /// IDualDocOpenDlg4 keeps all IDualDocOpenDlg3 members and adds PelveVioContentList and
    /// DefaultLocation.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    extern void IDualDocOpenDlg4.Show(int hParentWnd);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    extern int IDualDocOpenDlg4.Window();

    extern bool IDualDocOpenDlg4.CloseOnOK
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    extern object IDualDocOpenDlg4.NRTDMS
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    extern object IDualDocOpenDlg4.DocumentList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern bool IDualDocOpenDlg4.SingleSel
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    extern object IDualDocOpenDlg4.CommandList
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern int IDualDocOpenDlg4.CommandSelected
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        set;
    }

    extern object IDualDocOpenDlg4.ShowContainedDocuments
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        get;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        set;
    }

    extern object IDualDocOpenDlg4.AdvancedOptions
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set;
    }

    extern string IDualDocOpenDlg4.Caption
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    extern string IDualDocOpenDlg4.FilterAppType
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    /// <summary>
    /// PelveVioContentList is new in version 4 and has only a getter, so it reflects state the COM
    /// object holds and cannot be assigned from managed code.
    /// </summary>
    extern object IDualDocOpenDlg4.PelveVioContentList
    {
        // The getter unwraps a VARIANT. The managed result may be null, a boxed number, a string,
        // an array or a COM wrapper, depending on what the object returns, so callers must test
        // its type before casting.
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;
    }

    /// <summary>
    /// DefaultLocation is the only string property in this file with both a getter and a setter. It
    /// is marshalled as a BSTR each way, so a value set here can be read back through the same
    /// view.
    /// </summary>
    extern string IDualDocOpenDlg4.DefaultLocation
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [param: System.Runtime.InteropServices.In()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    #endregion
    /// <summary>
    /// Events are extern and virtual. Adding a handler makes the runtime connect to the COM
    /// object's event source named in ComSourceInterfaces, and removing it disconnects that
    /// handler.
    /// </summary>
    public virtual extern event _IDocOpenDlgEvents_OnOKEventHandler OnOK;
    /// <summary>
    /// OnCancel is wired through the same event interface as OnOK, so both go through one
    /// connection to the COM object.
    /// </summary>
    public virtual extern event _IDocOpenDlgEvents_OnCancelEventHandler OnCancel;
    /// <summary>
    /// OnInitDialog arrives through the same event source, so a handler must be attached before
    /// that event is raised or it will not see it.
    /// </summary>
    public virtual extern event _IDocOpenDlgEvents_OnInitDialogEventHandler OnInitDialog;
}

/// <summary>
/// FavoritesDlgClass follows the same pattern as DocOpenDlgClass: FCanCreate, no class interface,
/// and one event interface ended by a double null. It has its own class ID and a single dual
/// interface view.
/// </summary>
[ComImport()]
[System.Runtime.InteropServices.ClassInterface((short)0)]
[System.Runtime.InteropServices.ComSourceInterfaces("IIntegrationDlg._IFavoritesDlgEvents\0\0")]
[System.Runtime.InteropServices.Guid("C95CA55E-3DFC-4311-B7DF-FCB4AD3741FA")]
[System.Runtime.InteropServices.TypeLibType((short)2)]
public class FavoritesDlgClass : IDualFavoritesDlg, FavoritesDlg, _IFavoritesDlgEvents_Event
{
    
    /// <summary>
    /// Show is the only method declared on this class. Its parameter name differs from the
    /// document-open dialog's, but only position and type count in the COM call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    public virtual extern void Show(int ParentWnd);
    /// <summary>
    /// These three events mirror those of DocOpenDlgClass but use handler types from the favorites
    /// event interface, so one handler method cannot serve both classes without matching each
    /// delegate type.
    /// </summary>
    public virtual extern event _IFavoritesDlgEvents_OnOKEventHandler OnOK;
    public virtual extern event _IFavoritesDlgEvents_OnCancelEventHandler OnCancel;
    public virtual extern event _IFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog;
}

/// <summary>
/// TypeLibType 4160 is FDual (64) plus FDispatchable (4096), so the interface can be called both
/// through its vtable and through IDispatch with the DispIds below. With no InterfaceType
/// attribute, the runtime treats it as dual and places the methods in declaration order after the
/// IUnknown and IDispatch slots. Reordering Show and Window would send early-bound calls to the
/// wrong slot.
/// </summary>
[ComImport()]
[System.Runtime.InteropServices.Guid("8722388E-D253-43AD-8AF1-47CB7BD12C5E")]
[System.Runtime.InteropServices.TypeLibType((short)4160)]
public interface IAddToFavoritesDlg
{
    /// <summary>
    /// Show is the first vtable slot after IDispatch and answers DispId 1.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    void Show(int hParentWnd);

    /// <summary>
    /// Window is the second slot and answers DispId 2. It returns the int the COM object gives back
    /// unchanged.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(2)]
    int Window();
}

/// <summary>
/// IConfigCommonDlg has the same dual layout and DispIds as IAddToFavoritesDlg. Only the IID tells
/// them apart, so the GUID must match the one the COM object accepts in QueryInterface, or the cast
/// fails.
/// </summary>
[ComImport()]
[System.Runtime.InteropServices.Guid("FD81CBE9-8A88-11D5-AB6D-00C04F6803D1")]
[System.Runtime.InteropServices.TypeLibType((short)4160)]
public interface IConfigCommonDlg
{
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    void Show(int hParentWnd);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(2)]
    int Window();
}

/// <summary>
/// IDocListDlg has the same two-member dual layout. Its IID alone decides which COM interface a
/// cast to this type requests.
/// </summary>
[ComImport()]
[System.Runtime.InteropServices.Guid("9C7DA825-0ACD-11D6-BBA1-00C04F610D7A")]
[System.Runtime.InteropServices.TypeLibType((short)4160)]
public interface IDocListDlg
{
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    void Show(int hParentWnd);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(2)]
    int Window();
}

/// <summary>
/// IDualAdvancedOptionsDlg also has the two-member dual layout, with its own IID.
/// </summary>
[ComImport()]
[System.Runtime.InteropServices.Guid("D813851B-0012-11D4-AAC0-00C04F6803D1")]
[System.Runtime.InteropServices.TypeLibType((short)4160)]
public interface IDualAdvancedOptionsDlg
{
    /// <summary>
    /// The parameter is named ParentWnd here and hParentWnd elsewhere. The name does not affect
    /// binding, because the call passes one int by position.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    void Show(int ParentWnd);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(2)]
    int Window();
}
}
