/*
 * Wraps a registered COM lookup command: constructing it activates the COM object, each extern
 * member is forwarded there, and events are raised through _ICommandEvents.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// Lookup database class names.
	/// </summary>
	[Guid("C985EC30-7A82-11D2-A6E4-0060083A942D")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	public class ClassLookupCmdClass : ICommand, ClassLookupCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
		/// <summary>
		/// These three callbacks come from ICommandCPSink and carry no dispatch identifier here;
		/// their argument is marshaled as IDispatch.
		/// </summary>
		public extern virtual void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
