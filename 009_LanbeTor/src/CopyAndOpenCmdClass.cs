/*
 * Wraps a registered COM command class; each extern member forwards to the activated COM object,
 * which raises events through _ICommandEvents and takes dialog callbacks through ICommandCPSink.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[Guid("5FD5D335-308B-11D3-AD30-00C04F6803D0")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	public class CopyAndOpenCmdClass : ICommand, CopyAndOpenCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
		/// <summary>
		/// The argument is marshaled as an IDispatch pointer, so the object passed must support
		/// late binding.
		/// </summary>
		public extern virtual void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
