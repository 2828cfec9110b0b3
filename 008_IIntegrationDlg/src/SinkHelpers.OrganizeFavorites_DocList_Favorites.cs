/*
 * Three classes each receive the OK, Cancel and InitDialog callbacks of one dialog event
 * interface. Each passes the call, with its single argument, to whichever delegate field holds a
 * handler for it. All delegate fields and the integer field are public, so outside code assigns
 * them; nothing in these classes changes them after construction. With ClassInterfaceType.None,
 * COM sees only the implemented event interface and no class interface.
 */
namespace IIntegrationDlg
{
    
    
    /// <summary>
    ///Class generated from the type library.
    ///</summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IOrganizeFavoritesDlgEvents_SinkHelper : _IOrganizeFavoritesDlgEvents
    {
        
        /// <summary>
        /// Null until outside code assigns a handler. Assigning replaces the whole delegate, which
        /// may combine several handlers.
        /// </summary>
        public _IOrganizeFavoritesDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IOrganizeFavoritesDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IOrganizeFavoritesDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        /// <summary>
        /// Set to 0 by the constructor and never read or written again inside this class.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The argument is forwarded unchanged, and an exception thrown by the handler propagates
        /// back to the caller of OnOK.
        /// </summary>
        public void OnOK(object a)
        {
            // Without this check, a callback that arrives before any handler is assigned would
            // throw NullReferenceException; with it, the callback is silently ignored.
            if ((this.m_OnOKDelegate != null))
            {
                this.m_OnOKDelegate(a);
            }
        }
        
        public void OnCancel(object a)
        {
            if ((this.m_OnCancelDelegate != null))
            {
                this.m_OnCancelDelegate(a);
            }
        }
        
        public void OnInitDialog(object a)
        {
            if ((this.m_OnInitDialogDelegate != null))
            {
                this.m_OnInitDialogDelegate(a);
            }
        }
        
        /// <summary>
        /// Being internal, only code in this assembly can create a sink. These assignments restate
        /// the default values the fields already have.
        /// </summary>
        internal _IOrganizeFavoritesDlgEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
    
    /// <summary>
    ///Class generated from the type library.
    ///</summary>
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _IDocListDlgEvents_SinkHelper : _IDocListDlgEvents
    {
        
        /// <summary>
        /// Same handler-field pattern as the first class, here bound to the _IDocListDlgEvents
        /// interface's delegate types.
        /// </summary>
        public _IDocListDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IDocListDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IDocListDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        public int m_dwCookie;
        
        /// <summary>
        /// As in the first class, each of the three callbacks ignores the call when its own
        /// delegate is null.
        /// </summary>
        public void OnOK(object a)
        {
            if ((this.m_OnOKDelegate != null))
            {
                this.m_OnOKDelegate(a);
            }
        }
        
        public void OnCancel(object a)
        {
            if ((this.m_OnCancelDelegate != null))
            {
                this.m_OnCancelDelegate(a);
            }
        }
        
        public void OnInitDialog(object a)
        {
            if ((this.m_OnInitDialogDelegate != null))
            {
                this.m_OnInitDialogDelegate(a);
            }
        }
        
        /// <summary>
        /// Leaves the sink with no handlers and a zero integer field until outside code fills them
        /// in.
        /// </summary>
        internal _IDocListDlgEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
    
    /// <summary>
    ///Class generated from the type library.
    ///</summary>
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _IFavoritesDlgEvents_SinkHelper : _IFavoritesDlgEvents
    {
        
        /// <summary>
        /// Third instance of the pattern, typed for the _IFavoritesDlgEvents interface.
        /// </summary>
        public _IFavoritesDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IFavoritesDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IFavoritesDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        public int m_dwCookie;
        
        /// <summary>
        /// Forwards to the OK handler only when one has been assigned.
        /// </summary>
        public void OnOK(object a)
        {
            if ((this.m_OnOKDelegate != null))
            {
                this.m_OnOKDelegate(a);
            }
        }
        
        public void OnCancel(object a)
        {
            if ((this.m_OnCancelDelegate != null))
            {
                this.m_OnCancelDelegate(a);
            }
        }
        
        public void OnInitDialog(object a)
        {
            if ((this.m_OnInitDialogDelegate != null))
            {
                this.m_OnInitDialogDelegate(a);
            }
        }
        
        /// <summary>
        /// Same initial state as the other two sinks: all handlers null and the integer field 0.
        /// </summary>
        internal _IFavoritesDlgEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
}
