/*
 * Three COM event sinks, one per dialog event interface, take the OnOK, OnCancel and OnInitDialog
 * callbacks and pass each single argument to the managed delegate stored in the matching public
 * field. The delegate fields and the int cookie are public, so code outside these classes fills
 * them in. A callback with no delegate set does nothing. Warning 1591 for missing XML comments is
 * turned off for these public members and restored after the last class.
 */
#pragma warning disable 1591

namespace IIntegrationDlg {
    
    
    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented event interface to COM, with no
    /// generated class interface, and FHidden keeps the type out of type-library browsers.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IImportLinksDlgEvents_SinkHelper : _IImportLinksDlgEvents {
        
        public _IImportLinksDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IImportLinksDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IImportLinksDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        /// <summary>
        /// The cookie starts at zero in the constructor, and nothing in this class reads or changes
        /// it afterwards.
        /// </summary>
        public int m_dwCookie;
        
        public void OnOK(object a) {
            // Without this null check, a callback arriving before a handler is set would throw a
            // NullReferenceException back into the COM caller.
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(a);
            }
        }
        
        public void OnCancel(object a) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(a);
            }
        }
        
        public void OnInitDialog(object a) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(a);
            }
        }
        
        /// <summary>
        /// Only code in this assembly can create the sink. Every delegate starts null, so each
        /// callback is a no-op until one is assigned.
        /// </summary>
        internal _IImportLinksDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
        }
    }
    
    /// <summary>
    /// The same attribute pair as the import-links sink, so COM sees only the favorites event
    /// interface.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IAddToFavoritesDlgEvents_SinkHelper : _IAddToFavoritesDlgEvents {
        
        public _IAddToFavoritesDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IAddToFavoritesDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IAddToFavoritesDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        public int m_dwCookie;
        
        public void OnOK(object a) {
            // An unset OnOK handler makes this call return without any effect.
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(a);
            }
        }
        
        public void OnCancel(object a) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(a);
            }
        }
        
        public void OnInitDialog(object a) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(a);
            }
        }
        
        internal _IAddToFavoritesDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
        }
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _ISaveEmailDlgEvents_SinkHelper : _ISaveEmailDlgEvents {
        
        public _ISaveEmailDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _ISaveEmailDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _ISaveEmailDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        /// <summary>
        /// As in the other sinks, this starts at zero and no member of this class uses it.
        /// </summary>
        public int m_dwCookie;
        
        public void OnOK(object a) {
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(a);
            }
        }
        
        public void OnCancel(object a) {
            // A cancel with no handler attached is ignored here.
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(a);
            }
        }
        
        public void OnInitDialog(object a) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(a);
            }
        }
        
        /// <summary>
        /// The constructor clears every field, so a new sink forwards nothing until its delegates
        /// are assigned.
        /// </summary>
        internal _ISaveEmailDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
        }
    }
}
#pragma warning restore 1591
