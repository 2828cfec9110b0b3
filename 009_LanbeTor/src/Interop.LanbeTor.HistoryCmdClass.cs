/*
 * Maps a COM command object to a managed class that the runtime instantiates from its class GUID.
 * Initialize, Update and Execute keep the dispatch numbers 15 to 17 used in ICommand. The OnOK,
 * OnCancel and OnInitDialog sink methods take an IDispatch object. None of the members has managed
 * code, so each call goes to the COM object.
 */
namespace LanbeTor {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// With no class interface generated, members can be reached only through the listed
    /// interfaces. _ICommandEvents is named as the event source, and its name list ends with a
    /// double null.
    /// </summary>
    [ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("8B1D59EA-4F14-11D2-A6E1-0060083A942D")]
    [ComImport()]
    public class HistoryCmdClass : ICommand, HistoryCmd, ICommand2, ICommandCPSink {
        /// <summary>
        /// Initialize
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize([In()] [MarshalAs(UnmanagedType.Interface)] ContextItems Context);

        /// <summary>
        /// Update
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();

        /// <summary>
        /// Execute
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();

        /// <summary>
        /// OnOK
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// OnCancel
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// OnInitDialog
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
