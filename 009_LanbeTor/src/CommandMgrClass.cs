/*
 * Wraps a registered COM command manager whose Load and Update calls are forwarded to the
 * activated COM object.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[ClassInterface(ClassInterfaceType.None), Guid("62F8CCF0-3C71-11D2-8B38-00A0C970A730")]
	[ComImport(), TypeLibType((System.Int16)0x2)]
	public class CommandMgrClass : ICommandMgr, CommandMgr
	{
		/// <summary>
		/// Source crosses as a VARIANT.
		/// </summary>
		[DispId(3)]
		public extern virtual void Load([In, MarshalAs(UnmanagedType.Struct)] object Source);
		[DispId(4)]
		public extern virtual void Update();
	}
}
