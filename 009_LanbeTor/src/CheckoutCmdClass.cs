/*
 * Wraps a registered COM command class; each extern member forwards to the activated COM object,
 * and callers reach it only through the listed interfaces because no class interface is generated.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// Exposes the command to check out a file in an iManage Work document management system.
	/// </summary>
	[Guid("740C51B8-4837-11D2-A6DD-0060083A942D")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	public class CheckoutCmdClass : ICommand, CheckoutCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// Dispatch identifiers 15 to 17 let late-bound callers reach Initialize, Update and
		/// Execute by number.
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
