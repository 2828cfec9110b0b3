/*
 * Thirteen COM-imported command classes are declared here, all with the same shape: each is bound
 * by its Guid attribute to a CLSID, implements ICommand, ICommand2, ICommandCPSink and its own
 * numbered LookupCmd interface, and has no managed method bodies. Creating one with new asks COM
 * to create the registered object, and each extern call is routed by the runtime to that object
 * through the runtime callable wrapper. Events come from the single source interface
 * _ICommandEvents named in ComSourceInterfaces. The classes hold no managed state, so any order of
 * calls is decided by the COM implementation.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace LanbeTor
{

	/// <summary>
	/// ComImport makes the constructor a COM activation of the CLSID in the Guid attribute, so
	/// construction fails unless a class is registered under it. ClassInterfaceType.None generates
	/// no class interface, so callers work through the listed interfaces. TypeLibType value 2 is
	/// the FCanCreate flag.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("C985EC48-7A82-11D2-A6E4-0060083A942D")]
	[TypeLibType((short)2)]
	public class Custom10LookupCmdClass : ICommand, Custom10LookupCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// The context is marshalled as a COM interface pointer in one direction only (In), so
		/// changes to the reference made by the callee are not copied back. DispId 15 is the
		/// dispatch id that late-bound IDispatch callers use for this member.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		/// <summary>
		/// DispId 16 gives Update its dispatch id. The extern InternalCall pairing means there is
		/// no managed body; the runtime forwards the call to the COM object.
		/// </summary>
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		/// <summary>
		/// DispId 17 gives Execute its dispatch id. Any failure HRESULT it returns comes back to
		/// managed code as an exception.
		/// </summary>
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		/// <summary>
		/// OnOK, OnCancel and OnInitDialog have no DispId, so they are reached through the
		/// interfaces that declare them. The object is marshalled as IDispatch, so the callee can
		/// only late-bind to it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Identical in shape to the class above. It differs only in its CLSID and in implementing
	/// Custom11LookupCmd, and the different order of its attributes does not change their effect.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[Guid("C985EC4A-7A82-11D2-A6E4-0060083A942D")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)2)]
	public class Custom11LookupCmdClass : ICommand, Custom11LookupCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// Same contract as the other Initialize members: the ContextItems reference is passed In
		/// as an interface pointer under dispatch id 15.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		/// <summary>
		/// The argument goes out as an IDispatch pointer, so an object that cannot supply IDispatch
		/// fails during marshalling, before the COM method runs.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// This class is bound to its own CLSID and the Custom12LookupCmd interface, with the same
	/// event source as every other class in the file.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[TypeLibType((short)2)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("C985EC4C-7A82-11D2-A6E4-0060083A942D")]
	public class Custom12LookupCmdClass : ICommand, Custom12LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		/// <summary>
		/// Dispatch ids 15 to 17 repeat across all thirteen classes, so a late-bound caller uses
		/// the same ids whichever class it holds.
		/// </summary>
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// The ComSourceInterfaces string is a null-separated, double-null-terminated list of event
	/// interface names, here with one entry. It lets managed handlers subscribe to _ICommandEvents
	/// raised by the COM object.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[TypeLibType((short)2)]
	[Guid("C985EC36-7A82-11D2-A6E4-0060083A942D")]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom1LookupCmdClass : ICommand, Custom1LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		/// <summary>
		/// The declaration is virtual, as the runtime requires for extern members of a ComImport
		/// class, so the call goes through the COM interface slot.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// This class is bound to its own CLSID and the Custom29LookupCmd interface. The managed type
	/// is only a wrapper, and the behaviour lies entirely in the registered COM class.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[Guid("C985EC4E-7A82-11D2-A6E4-0060083A942D")]
	[TypeLibType((short)2)]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom29LookupCmdClass : ICommand, Custom29LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		/// <summary>
		/// Execute takes no arguments and returns nothing, so the command must get any input from
		/// the object's earlier state, such as the context passed to Initialize on the same
		/// instance.
		/// </summary>
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// The class is declared after Custom29 but is bound to a separate CLSID and to
	/// Custom2LookupCmd. Each class is created and cast independently.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[Guid("C985EC38-7A82-11D2-A6E4-0060083A942D")]
	[TypeLibType((short)2)]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom2LookupCmdClass : ICommand, Custom2LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		/// <summary>
		/// Cancel notification, marshalled as IDispatch like OnOK and OnInitDialog.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom30 follows the same pattern: one CLSID, the four interfaces and the shared event
	/// source.
	/// </summary>
	[ComImport]
	[Guid("C985EC50-7A82-11D2-A6E4-0060083A942D")]
	[TypeLibType((short)2)]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom30LookupCmdClass : ICommand, Custom30LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		/// <summary>
		/// Dispatch id 17, as in every other class here.
		/// </summary>
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom3LookupCmd is the only interface that sets this class apart from the others; casting
	/// an instance to another class's LookupCmd interface would be answered by the COM object's own
	/// query for it.
	/// </summary>
	[ComImport]
	[TypeLibType((short)2)]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[Guid("C985EC3A-7A82-11D2-A6E4-0060083A942D")]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom3LookupCmdClass : ICommand, Custom3LookupCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// The In direction means the ContextItems reference flows only into the COM object.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom4 has the same members, attributes and marshalling rules as the preceding classes,
	/// with a distinct CLSID.
	/// </summary>
	[ComImport]
	[TypeLibType((short)2)]
	[Guid("C985EC3C-7A82-11D2-A6E4-0060083A942D")]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom4LookupCmdClass : ICommand, Custom4LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom5 is bound to its own CLSID. ClassInterfaceType.None again exposes no class interface,
	/// so reflection-free COM clients see only the implemented interfaces.
	/// </summary>
	[ComImport]
	[Guid("C985EC3E-7A82-11D2-A6E4-0060083A942D")]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)2)]
	public class Custom5LookupCmdClass : ICommand, Custom5LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		/// <summary>
		/// OnOK receives the dialog-side object as IDispatch, like the matching members of the
		/// other classes.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom6 is one more command class with the same contract. Creating several instances yields
	/// independent COM objects, because the wrapper shares no state.
	/// </summary>
	[ComImport]
	[TypeLibType((short)2)]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[Guid("C985EC40-7A82-11D2-A6E4-0060083A942D")]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom6LookupCmdClass : ICommand, Custom6LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom7 is bound to its own CLSID with the same four interfaces and event source.
	/// </summary>
	[ComImport]
	[TypeLibType((short)2)]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[Guid("C985EC42-7A82-11D2-A6E4-0060083A942D")]
	[ClassInterface(ClassInterfaceType.None)]
	public class Custom7LookupCmdClass : ICommand, Custom7LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Custom8 is the last class, declared with the same attributes in a different order. Attribute
	/// order has no effect on binding or marshalling.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
	[TypeLibType((short)2)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("C985EC44-7A82-11D2-A6E4-0060083A942D")]
	public class Custom8LookupCmdClass : ICommand, Custom8LookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update();
		/// <summary>
		/// Dispatch id 17 for Execute, matching the other classes.
		/// </summary>
		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Execute();
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		/// <summary>
		/// OnInitDialog passes its argument as IDispatch, like OnOK and OnCancel, and it has no
		/// DispId, so it is reached only through its declaring interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
