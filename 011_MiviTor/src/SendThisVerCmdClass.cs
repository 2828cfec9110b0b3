/*
 * Declares a managed wrapper for a COM coclass. Constructing SendThisVerCmdClass creates the COM
 * object registered under the class's Guid, and every member call is forwarded to that object. No
 * member has a managed body: each is extern with runtime-supplied code, so all behaviour and state
 * live in the COM object. The members come from the LanbeTor command interfaces the class
 * implements. Most are paired get_ and set_ property accessors, and the rest are Initialize,
 * Execute, Update and three dialog callbacks.
 */
namespace MiviTor
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with the Guid makes new on this class a COM activation rather than a managed
    /// allocation. FCanCreate marks the coclass as creatable. ClassInterfaceType.None means no
    /// extra class interface is generated, so callers reach members through the implemented
    /// interfaces. ComSourceInterfaces names LanbeTor._ICommandEvents as the event source, and the
    /// doubled null ends that list.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("E38E757F-4C22-445B-B965-EDF76A212DAF"), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
    public class SendThisVerCmdClass : LanbeTor.ICommand, SendThisVerCmd, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime leaves the body to the runtime, which routes
        /// the call to the COM object. DispId 2 is shared with set_Name, because IDispatch
        /// identifies a property's get and put by one dispatch id. The BStr return is converted
        /// from a COM BSTR into a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Name();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern int get_Status();
        /// <summary>
        /// The context arrives as a COM interface pointer, marshaled in the In direction only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] LanbeTor.ContextItems Context);
        /// <summary>
        /// OnCancel, OnInitDialog and OnOK carry no DispId attribute here. Each takes its argument
        /// as an IDispatch pointer, so the callee sees a late-bound object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// Execute (0x11, that is 17) and Update (0x10, that is 16) take no arguments and return
        /// nothing on the managed side. A failing HRESULT from the COM object surfaces as an
        /// exception thrown by the runtime.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void Update();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)][return: MarshalAs(UnmanagedType.I4)]
        public virtual extern int get_Accelerator();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xc)][return: MarshalAs(UnmanagedType.I4)]
        public virtual extern int get_HelpID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_HelpFile();
        [DispId(10)][return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string get_HelpText();
        /// <summary>
        /// Object results marked UnmanagedType.Struct are unpacked from a COM VARIANT, so the
        /// managed type of the bitmap depends on the variant type the COM object returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_LargeBitmap();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Bitmap();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_MenuText();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern LanbeTor.ContextItems get_Context();
        [DispId(14)][return: MarshalAs(UnmanagedType.Interface)][MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern LanbeTor.Commands get_SubCommands();
        /// <summary>
        /// The I4 return is a 32-bit integer that the runtime turns into the CommandType enum
        /// without checking it against the enum's defined members.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)][return: MarshalAs(UnmanagedType.I4)]
        public virtual extern LanbeTor.CommandType get_Type();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Title();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)][return: MarshalAs(UnmanagedType.I4)]
        public virtual extern int get_Options();
        /// <summary>
        /// This setter uses the same VARIANT marshaling as get_LargeBitmap. Like that getter and
        /// the TextLabel pair, it has no DispId attribute here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_LargeBitmap([In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern void set_Bitmap([In, MarshalAs(UnmanagedType.Struct)] object pVal);
        /// <summary>
        /// Setters repeat the DispIds of their getters, for example 9 for the Accelerator pair and
        /// 10 for the HelpText pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        public virtual extern void set_Accelerator([In, MarshalAs(UnmanagedType.I4)] int pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern void set_HelpText([In, MarshalAs(UnmanagedType.BStr)] string pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern void set_HelpFile([In, MarshalAs(UnmanagedType.BStr)] string pVal);
        /// <summary>
        /// DispId 12 matches get_HelpID's 0xc, which is written in hex above.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_HelpID([In, MarshalAs(UnmanagedType.I4)] int pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_TextLabel();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_TextLabel([In, MarshalAs(UnmanagedType.BStr)] string pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        public virtual extern void set_Name([In, MarshalAs(UnmanagedType.BStr)] string pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void set_Title([In, MarshalAs(UnmanagedType.BStr)] string pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern void set_Type([In, MarshalAs(UnmanagedType.I4)] LanbeTor.CommandType pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void set_Status([In, MarshalAs(UnmanagedType.I4)] int pVal);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_Options([In, MarshalAs(UnmanagedType.I4)] int pVal);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_MenuText([In, MarshalAs(UnmanagedType.BStr)] string pVal);
        /// <summary>
        /// The commands collection is passed to the COM object as an interface pointer.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_SubCommands([In, MarshalAs(UnmanagedType.Interface)] LanbeTor.Commands pVal);
    }
}
