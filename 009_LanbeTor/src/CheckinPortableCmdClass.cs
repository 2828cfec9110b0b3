/*
 * Wraps a registered COM command class: constructing it activates the COM object by its class
 * identifier, and each extern member forwards to that object, which raises events through
 * _ICommandEvents.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	[Guid("66835EC1-EB8C-11D2-BFF6-00C04F6803E0")]
	public class CheckinPortableCmdClass : ICommand, CheckinPortableCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
		/// <summary>
		/// The argument crosses as an IDispatch pointer, so the object given must support late
		/// binding.
		/// </summary>
		public extern virtual void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
