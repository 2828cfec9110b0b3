/*
 * Exposes a set of COM dialog objects to .NET code. Each ComImport class is backed by a COM object
 * that the runtime creates from the class Guid, and calls to its extern members go to that object
 * instead of running managed code. A caller creates a dialog class, may set properties and
 * subscribe to OnOK, OnCancel or OnInitDialog, then calls Show. The sink class implements the
 * config-dialog event interface and passes each incoming call to its matching delegate field when
 * that field is set.
 */
namespace IIntegrationDlg {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///The event sink helper for _IConfigCommonDlgEvents.
    ///</summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IConfigCommonDlgEvents_SinkHelper : _IConfigCommonDlgEvents {
        
        /// <summary>
        /// Target for OnOK. While this is null, OnOK returns without doing anything, so an event
        /// nobody subscribed to is dropped instead of throwing.
        /// </summary>
        public _IConfigCommonDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        /// <summary>
        /// Target for OnCancel, with the same null rule as the OnOK delegate.
        /// </summary>
        public _IConfigCommonDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        /// <summary>
        /// Target for OnInitDialog, with the same null rule as the OnOK delegate.
        /// </summary>
        public _IConfigCommonDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        /// <summary>
        /// Starts at 0 and is never changed inside this class, so any other value must be stored by
        /// the code that holds the sink.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The argument is passed through to the handler unchanged.
        /// </summary>
        public void OnOK(object a) {
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(a);
            }
            return;
        }
        
        /// <summary>
        /// Works like OnOK: it checks for null, then calls the delegate with the same argument.
        /// </summary>
        public void OnCancel(object a) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(a);
            }
            return;
        }
        
        /// <summary>
        /// Works like OnOK, but reads the OnInitDialog delegate.
        /// </summary>
        public void OnInitDialog(object a) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(a);
            }
            return;
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can create a sink. Every field starts cleared,
        /// so no event is passed on until a delegate is assigned.
        /// </summary>
        internal _IConfigCommonDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
        }
    }
    
    /// <summary>
    ///The CoClass AddToFavoritesDlgClass.
    ///</summary>
    [ComImport()]
    [Guid("32F83878-9769-416A-A1A3-6B1F583110C0")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("IIntegrationDlg._IAddToFavoritesDlgEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class AddToFavoritesDlgClass : IAddToFavoritesDlg, AddToFavoritesDlg, _IAddToFavoritesDlgEvents_Event {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(int hParentWnd);
        
        /// <summary>
        /// Dispatch id 2, the id late-bound callers use, where Show is 1. The int comes straight
        /// back from the COM object.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Window();
        /// <summary>
        /// Subscribing to these extern events is wired by the runtime to the COM event interface
        /// named in ComSourceInterfaces. That string lists interface names separated by nulls and
        /// ends with a double null.
        /// </summary>
        public virtual extern event _IAddToFavoritesDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IAddToFavoritesDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IAddToFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    ///The CoClass AdvancedOptionsDlgClass.
    ///</summary>
    [ComImport()]
    [Guid("3A732CEA-0012-11D4-AAC0-00C04F6803D1")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class AdvancedOptionsDlgClass : IDualAdvancedOptionsDlg, AdvancedOptionsDlg {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(int ParentWnd);
        
        /// <summary>
        /// This class has no ComSourceInterfaces entry, so unlike the other dialogs it exposes no
        /// events. It has only Show and Window, with dispatch ids 1 and 2.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Window();
    }
    
    /// <summary>
    ///The CoClass BrowseFoldersDlgClass.
    ///</summary>
    [ComImport()]
    [Guid("510387DA-4B8F-11D3-80B7-00C04F610E35")]
    [ComSourceInterfaces("IIntegrationDlg._IBrowseFoldersDlgEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class BrowseFoldersDlgClass : IDualBrowseFoldersDlg2, BrowseFoldersDlg, _IBrowseFoldersDlgEvents_Event, IDualBrowseFoldersDlg {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(int ParentWnd);
        
        /// <summary>
        /// Explicit implementation, used only when the object is called through an
        /// IDualBrowseFoldersDlg reference. The public Show above serves the class's other
        /// interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IDualBrowseFoldersDlg.Show(int ParentWnd);
        
        // Properties
        /// <summary>
        ///Property CloseOnOK
        ///Setter: Method void .set(bool value);
        ///Getter: Method bool .get();
        ///</summary>
        extern bool IDualBrowseFoldersDlg.CloseOnOK {
            // Like every property of this class, CloseOnOK is implemented explicitly. It can be
            // reached only after a cast to IDualBrowseFoldersDlg, not through a
            // BrowseFoldersDlgClass variable.
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            // The In attribute marshals the value one way, into the COM object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }
        
        /// <summary>
        ///Property NRTDMS
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.NRTDMS {
            // The COM object hands back an IDispatch pointer, which the runtime wraps as a managed
            // object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
            // The value must be a COM-visible object that can be marshalled as IDispatch.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.IDispatch)]
            set;
        }
        
        /// <summary>
        ///Property Sessions
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.Sessions {
            // Struct marshals the value as a VARIANT, so unlike the IDispatch-typed properties it
            // can carry any type the runtime converts to a VARIANT.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            // The value is converted to a VARIANT on the way in, so it must be of a type that can
            // be held in one.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        
        /// <summary>
        ///Property DestinationObject
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.DestinationObject {
            // Returned as IDispatch, like the other object-typed properties apart from Sessions.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.IDispatch)]
            set;
        }
        
        /// <summary>
        ///Property SelectedSession
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.SelectedSession {
            // Returned as IDispatch and wrapped as a managed object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.IDispatch)]
            set;
        }
        
        /// <summary>
        ///Property SelectedDatabase
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.SelectedDatabase {
            // Returned as IDispatch and wrapped as a managed object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.IDispatch)]
            set;
        }
        
        /// <summary>
        ///Property SelectedFolder
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.SelectedFolder {
            // Returned as IDispatch and wrapped as a managed object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.IDispatch)]
            set;
        }
        
        /// <summary>
        ///Property SelectedPath
        ///Setter: Method void .set(string value);
        ///Getter: Method string .get();
        ///</summary>
        extern string IDualBrowseFoldersDlg.SelectedPath {
            // The string comes back as a BSTR, which the runtime copies into a managed string.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            // The managed string is marshalled into a BSTR before the COM object receives it.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        ///Property ShowSingleDatabase
        ///Setter: Method void .set(bool value);
        ///Getter: Method bool .get();
        ///</summary>
        extern bool IDualBrowseFoldersDlg.ShowSingleDatabase {
            // The COM boolean is converted to a .NET bool by default marshalling.
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }
        
        /// <summary>
        ///Property ShowReadWriteFoldersOnly
        ///Setter: Method void .set(bool value);
        ///Getter: Method bool .get();
        ///</summary>
        extern bool IDualBrowseFoldersDlg.ShowReadWriteFoldersOnly {
            // The COM boolean is converted to a .NET bool by default marshalling.
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }
        
        /// <summary>
        ///Property SelectedPage
        ///Setter: Method void .set(object value);
        ///Getter: Method object .get();
        ///</summary>
        extern object IDualBrowseFoldersDlg.SelectedPage {
            // Returned as IDispatch, like the other selection properties.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.IDispatch)]
            set;
        }
        /// <summary>
        /// Events come from the COM interface named in this class's ComSourceInterfaces. Handlers
        /// are attached through the class or its _IBrowseFoldersDlgEvents_Event interface.
        /// </summary>
        public virtual extern event _IBrowseFoldersDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IBrowseFoldersDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IBrowseFoldersDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    ///The CoClass ConfigCommonDlgClass.
    ///</summary>
    [ComImport()]
    [Guid("C04B0AD7-8A89-11D5-AB6D-00C04F6803D1")]
    [ComSourceInterfaces("IIntegrationDlg._IConfigCommonDlgEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ConfigCommonDlgClass : IConfigCommonDlg, ConfigCommonDlg, _IConfigCommonDlgEvents_Event {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(int hParentWnd);
        
        /// <summary>
        /// Dispatch id 2. The result is produced by the COM object.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Window();
        /// <summary>
        /// Handlers added here are attached through the COM event interface named in
        /// ComSourceInterfaces, not through the sink class's delegate fields.
        /// </summary>
        public virtual extern event _IConfigCommonDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IConfigCommonDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IConfigCommonDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    ///The CoClass DocListDlgClass.
    ///</summary>
    [ComImport()]
    [Guid("68FAB9A7-0ACD-11D6-BBA1-00C04F610D7A")]
    [ComSourceInterfaces("IIntegrationDlg._IDocListDlgEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DocListDlgClass : IDocListDlg, DocListDlg, _IDocListDlgEvents_Event {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(int hParentWnd);
        
        /// <summary>
        /// Dispatch id 2, matching the other dialog classes.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Window();
        /// <summary>
        /// Declared in a different order from the other dialogs, but each event is bound by its
        /// handler type, not by its position.
        /// </summary>
        public virtual extern event _IDocListDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IDocListDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _IDocListDlgEvents_OnCancelEventHandler OnCancel;
    }
}
