/*
 * Wraps a registered COM command class with the same members as CopyNewVerOpenCmdClass: it sources
 * and implements _ICommandEvents, and its calls are forwarded to the activated COM object.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[Guid("D1F90551-2AA7-11D4-AADC-00C04F6803D1")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	public class CopyNewVersionCmdClass : ICommand, CopyNewVersionCmd, ICommand2, _ICommandEvents
	{
		/// <summary>
		/// Initialize receives its context as a ContextItems interface pointer rather than through
		/// IDispatch.
		/// </summary>
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
		public extern virtual void PreOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void PostOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
