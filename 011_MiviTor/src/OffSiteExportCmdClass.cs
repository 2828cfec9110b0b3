/*
 * Wraps a COM command object for managed callers. Each extern InternalCall member is routed by the
 * runtime to the COM object activated from this class's GUID, and no body runs in C#.
 * OffSiteExportCmd names this class as its CoClass, so new OffSiteExportCmd() yields an instance
 * of it. The member set and marshaling match FreezeDocumentCmdClass: BSTR for strings, VARIANT for
 * object values, and interface pointers for ContextItems and Commands.
 */
namespace MiviTor {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using LanbeTor;
    
    
    /// <summary>
    /// Because the class is ComImport and FCanCreate, creating it asks COM for the class with this
    /// GUID. With ClassInterfaceType.None, it is used only through ICommand, OffSiteExportCmd,
    /// ICommand2 and ICommandCPSink. The zero characters in the ComSourceInterfaces string end the
    /// list of source interfaces, which here holds only LanbeTor._ICommandEvents.
    /// </summary>
    [ComImportAttribute()]
    [ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [GuidAttribute("CBB1E569-E1B2-46EE-BC0F-415138FDB40E")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class OffSiteExportCmdClass : ICommand, OffSiteExportCmd, ICommand2, ICommandCPSink {
        
        /// <summary>
        /// Dispatch ids run upward from 2 for Name through 17 for Execute. Late-bound callers rely
        /// on these numbers, so changing one breaks calls made by id.
        /// </summary>
        [DispIdAttribute(2)]
        public virtual extern string Name {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        [DispIdAttribute(3)]
        public virtual extern string Title {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Type crosses as the enum's underlying integer, since no MarshalAs is given.
        /// </summary>
        [DispIdAttribute(4)]
        public virtual extern CommandType Type {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        
        [DispIdAttribute(5)]
        public virtual extern int Status {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        
        [DispIdAttribute(6)]
        public virtual extern int Options {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        
        [DispIdAttribute(7)]
        public virtual extern string MenuText {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Bitmap is declared as object with UnmanagedType.Struct, so it travels as a VARIANT in
        /// both directions.
        /// </summary>
        [DispIdAttribute(8)]
        public virtual extern object Bitmap {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.Struct)]
            set;
        }
        
        [DispIdAttribute(9)]
        public virtual extern int Accelerator {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        
        [DispIdAttribute(10)]
        public virtual extern string HelpText {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        [DispIdAttribute(11)]
        public virtual extern string HelpFile {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        [DispIdAttribute(12)]
        public virtual extern int HelpID {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        
        /// <summary>
        /// Context is read-only here, and Initialize is the only member that accepts a ContextItems
        /// value from managed code.
        /// </summary>
        [DispIdAttribute(13)]
        public virtual extern ContextItems Context {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        
        [DispIdAttribute(14)]
        public virtual extern Commands SubCommands {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.Interface)]
            set;
        }
        
        /// <summary>
        /// The interface pointer is passed In only. Whatever the COM object keeps from it is
        /// decided on the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispIdAttribute(15)]
        public virtual extern void Initialize([In] [MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        /// A failing HRESULT from Update or Execute reaches the caller as an exception, because the
        /// default HRESULT translation applies.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        /// LargeBitmap also travels as a VARIANT. Like TextLabel and the three dialog callbacks, it
        /// declares no DispId.
        /// </summary>
        public virtual extern object LargeBitmap {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.Struct)]
            set;
        }
        
        public virtual extern string TextLabel {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// The argument is marshaled as an IDispatch pointer, so the caller's object must be
        /// exposable to COM that way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// OnInitDialog takes the same IDispatch-marshaled argument as OnOK and OnCancel and
        /// returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
