/*
 * Wraps a registered COM copy command: constructing it activates the COM object by its class
 * identifier, and every member call is forwarded there.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[Guid("5AECD704-7FE5-11D2-A6E4-0060083A942D")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	public class CopyCmdClass : ICommand, CopyCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// Dispatch identifiers 15, 16 and 17 give late-bound callers numbered access to these
		/// three members.
		/// </summary>
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
		public extern virtual void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
