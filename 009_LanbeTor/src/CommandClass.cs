/*
 * Wraps a registered COM command class that exposes only Initialize, Update and Execute and
 * declares no event source and no dialog callbacks.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// A command object that invokes a single command.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("62F8CCF8-3C71-11D2-8B38-00A0C970A730")]
	[ComImport(), TypeLibType((System.Int16)0x2)]
	public class CommandClass : ICommand, Command, ICommand2
	{
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
	}
}
