#pragma warning disable 1591

namespace IIntegrationDlg
{

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("6529C8CD-8A89-11D5-AB6D-00C04F6803D1")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IConfigCommonDlgEvents
    {
        /// <summary>
        /// InternalCall means there is no managed body: the runtime builds the COM call from the
        /// attributes. DISPID 1 is the only link between this member and the source's OK
        /// notification, so changing the number sends that notification to another member or to
        /// none.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// Because the interface is pure dispatch, moving this declaration above OnOK has no effect
        /// at runtime. Only DispId 2 decides which call lands here.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// An IDispatch-marshaled argument that the source sends as a null pointer arrives here as
        /// null. Code that implements this interface should therefore not assume pMyInterface is
        /// set.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate out of any exported type library, so it exists only
    /// for managed code. Its one parameter repeats the marshaling of OnCancel above, so a handler
    /// receives the same wrapper object the interface method would.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IConfigCommonDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Has the same shape as OnInitDialog on the config dialog interface. A method with this
    /// signature can be used as the handler without implementing the whole interface.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IConfigCommonDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// The three delegates for this interface share one signature and differ only in type identity.
    /// A single method can be bound to all three, and the delegate type it is wrapped in decides
    /// which event it serves.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IConfigCommonDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("F2D22C07-0AD0-11D6-BBA1-00C04F610D7A")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IDocListDlgEvents
    {

        /// <summary>
        /// Uses the same DISPID 1 as the OK member of the other interfaces here. There is no clash,
        /// because dispatch IDs are scoped to the interface whose GUID the sink was found by.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// The source finds a sink for this interface by the GUID on its declaration. That GUID
        /// must stay equal to the IID in the COM type library, or the sink is never found and none
        /// of these three methods runs.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// pMyInterface is typed object, so without a cast to an imported interface the wrapper can
        /// be used only by late binding. A failed cast throws InvalidCastException, not a COM error
        /// code.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Matches OnCancel of the document list interface. Any exception thrown by a handler of this
    /// type runs back across the COM boundary to the object that raised the event.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IDocListDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Handler type for OnInitDialog on the document list dialog. The MarshalAs attribute is kept
    /// on the parameter so that marshaling matches the interface method.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IDocListDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Handler type for OnOK on the document list dialog. Its parameter list has to stay identical
    /// to the interface method, because the event source passes exactly one argument.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IDocListDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("C92637A0-F802-11D2-8150-00C04F81E113")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IDocOpenDlgEvents
    {
        /// <summary>
        /// The TypeLibType value 4096 on this interface is the FDispatchable flag, which records in
        /// metadata that the type is callable through IDispatch. It does not change how the DispId
        /// routes this OK call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// DISPID 2 carries the cancel notification. Since every call goes through Invoke, adding
        /// members to this interface cannot shift this one, but giving two members the same DispId
        /// would make dispatch ambiguous.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// DISPID 3 delivers the initialization notification. Nothing in these declarations fixes
        /// the order of the three events; that order is set by the COM object that raises them.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Managed-only delegate for the document open dialog's cancel event. Its parameter matches the
    /// interface method, so one target method can serve either route.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IDocOpenDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Delegate for OnInitDialog on the document open dialog. The IDispatch marshaling of the
    /// parameter is kept so that a wrapper, not a raw pointer, reaches the handler.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IDocOpenDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Delegate for OnOK on the document open dialog. It has the same one-argument shape as every
    /// other delegate in this namespace.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IDocOpenDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("B3C94199-1A01-4A1E-B7AC-07C160665CE1")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IFavoritesDlgEvents
    {
        /// <summary>
        /// OK event for the favorites dialog. This interface has its own GUID, so a sink for it is
        /// separate from the sinks of the other dialogs even though its members match theirs.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// The cancel notification arrives by DISPID 2. The method returns void, so a handler
        /// cannot send a value back to the dialog through this call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// OnInitDialog for the favorites dialog is bound by DISPID 3. Renaming the method in
        /// managed code leaves the binding unchanged, because Invoke never looks at the name.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Cancel handler type for the favorites dialog. It is hidden from COM and carries the same
    /// IDispatch-marshaled argument as the interface member.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IFavoritesDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Init handler type for the favorites dialog. A method matching this delegate can be wrapped
    /// in any of the other init delegates too, since their signatures are equal.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IFavoritesDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// OK handler type for the favorites dialog. Its type identity is the only thing that sets it
    /// apart from the OnOK delegates of the other dialogs.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IFavoritesDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("38FFEEB9-FFD0-11D5-BB9A-00C04F610D7A")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IImportLinksDlgEvents
    {
        /// <summary>
        /// OK event for the import links dialog, at DISPID 1. The attribute triple on each member,
        /// InternalCall, DispId and MarshalAs, has to be kept together for the runtime to build the
        /// dispatch call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// DISPID 2 for cancel. A handler that blocks here also blocks the COM caller, because
        /// dispatch events run on the thread that called Invoke.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Init notification at DISPID 3 for the import links dialog. The argument is an object
        /// reference, so a handler that keeps it holds the COM object alive until the wrapper is
        /// released.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Cancel handler type for the import links dialog. It is not COM-visible and mirrors the
    /// interface signature exactly.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IImportLinksDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Init handler type for the import links dialog. Its single object parameter carries the same
    /// IDispatch marshaling as the interface method.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IImportLinksDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// OK handler type for the import links dialog. It completes the set of three delegates that
    /// this interface, like every interface here, has.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IImportLinksDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("D56F7FB7-FD12-43D3-896A-31999B727BB9")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IOrganizeFavoritesDlgEvents
    {

        /// <summary>
        /// OK event for the organize favorites dialog. The DISPID numbering 1, 2, 3 is the same as
        /// in every other interface here, so one sink pattern fits all nine.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Cancel at DISPID 2. If the DispId on this attribute differs from the value in the type
        /// library, Invoke is given an ID that matches no member here.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Init notification at DISPID 3 for the organize favorites dialog. The argument is
        /// marshaled as IDispatch, not IUnknown, so it can be late-bound directly.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Cancel handler type for the organize favorites dialog. It is managed-only and has the same
    /// one-argument shape as the interface member.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IOrganizeFavoritesDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Init handler type for the organize favorites dialog. It keeps the parameter's MarshalAs so
    /// its signature matches the dispatch method.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IOrganizeFavoritesDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// OK handler type for the organize favorites dialog. Like the other delegates here, it returns
    /// void and takes one object.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IOrganizeFavoritesDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("59DCE383-01E6-11D4-8152-00C04F610D7A")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _IPortableDocOpenDlgEvents
    {
        /// <summary>
        /// OK event for the portable document open dialog at DISPID 1. Its GUID, not its name, is
        /// what tells it apart from the document open interface declared above.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Cancel at DISPID 2 for the portable document open dialog. Argument marshaling is the
        /// same as in every other event here.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Init at DISPID 3. Since these are plain dispatch calls, the COM object may raise them in
        /// any order it chooses; nothing in these declarations enforces one.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Cancel handler type for the portable document open dialog. It is not exposed to COM.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IPortableDocOpenDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Init handler type for the portable document open dialog. Its parameter matches the interface
    /// method's IDispatch marshaling.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IPortableDocOpenDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// OK handler type for the portable document open dialog. It has the same signature as its
    /// sibling delegates.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IPortableDocOpenDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("6A59C0DB-A14E-11D4-B969-00C04F093D23")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _ISaveEmailDlgEvents
    {
        /// <summary>
        /// OK event for the save email dialog at DISPID 1. The handler receives the same
        /// IDispatch-marshaled argument as every other dialog's events.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Cancel at DISPID 2 for the save email dialog. Because the method returns void, the
        /// result of the dialog reaches managed code only through the passed object.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Init at DISPID 3 for the save email dialog. As with the other interfaces, only the
        /// DispId, not the declaration order, links this member to its call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Cancel handler type for the save email dialog. It is hidden from COM and takes the one
    /// IDispatch-marshaled argument.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISaveEmailDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Init handler type for the save email dialog. Its signature equals that of the interface
    /// member.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISaveEmailDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// OK handler type for the save email dialog. It can be used instead of implementing the
    /// interface when only this event matters.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISaveEmailDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("B961C8D8-01F5-4C41-86C1-C0299D13C14C")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public partial interface _ISendOptionsDlgEvents
    {
        /// <summary>
        /// OK event for the send options dialog at DISPID 1, the last of the nine interfaces. Its
        /// three members follow the same pattern as all the others.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Cancel at DISPID 2 for the send options dialog. As everywhere here, a null pointer sent
        /// by the source arrives as a null object.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Init at DISPID 3 for the send options dialog. It is bound by number through
        /// IDispatch::Invoke like every event in this namespace.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Cancel handler type for the send options dialog. It is managed-only and has the shared
    /// one-argument signature.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISendOptionsDlgEvents_OnCancelEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Init handler type for the send options dialog. Its parameter marshaling matches the
    /// interface method.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISendOptionsDlgEvents_OnInitDialogEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// OK handler type for the send options dialog. It is the final delegate before the warning
    /// suppression is restored below.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISendOptionsDlgEvents_OnOKEventHandler([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
}
#pragma warning restore 1591
