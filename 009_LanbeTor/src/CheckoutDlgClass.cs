/*
 * Wraps a registered COM dialog class with one method, Show, and three events sourced from
 * _ICheckoutDlgEvents.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[Guid("740C51B6-4837-11D2-A6DD-0060083A942D")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ICheckoutDlgEvents)), TypeLibType((System.Int16)0x2)]
	public class CheckoutDlgClass : ICheckoutDlg, CheckoutDlg, _ICheckoutDlgEvents_Event, INRTHelp
	{
		[DispId(1)]
		public extern virtual void Show([In] int ParentWindow);
		/// <summary>
		/// The runtime handles adding and removing a handler by connecting to or disconnecting from
		/// the COM object's event source.
		/// </summary>
		public virtual extern event _ICheckoutDlgEvents_OnOKEventHandler OnOK;
		public virtual extern event _ICheckoutDlgEvents_OnCancelEventHandler OnCancel;
		public virtual extern event _ICheckoutDlgEvents_OnInitDialogEventHandler OnInitDialog;
	}
}
