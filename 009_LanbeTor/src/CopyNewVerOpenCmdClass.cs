/*
 * Wraps a registered COM command class that declares _ICommandEvents as its event source and also
 * implements that interface directly, with OK handling split into PreOnOK and PostOnOK rather than
 * the single OnOK of ICommandCPSink.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[Guid("B71E246D-2CDD-11D4-AAE0-00C04F6803D1")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((System.Int16)0x2)]
	public class CopyNewVerOpenCmdClass : ICommand, CopyNewVerOpenCmd, ICommand2, _ICommandEvents
	{
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
		/// <summary>
		/// Each callback's argument is marshaled as an IDispatch pointer.
		/// </summary>
		public extern virtual void PreOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void PostOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		public extern virtual void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
