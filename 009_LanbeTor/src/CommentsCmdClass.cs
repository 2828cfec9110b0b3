/*
 * Wraps a registered COM command class that exposes Initialize, Update and Execute, forwards each
 * call to the activated COM object and declares no event source.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;

	[Guid("44FB3B61-0436-11D4-80ED-00C04F610E2C")]
	[ComImport(), ClassInterface(ClassInterfaceType.None), TypeLibType((System.Int16)0x2)]
	public class CommentsCmdClass : ICommand, CommentsCmd, ICommand2
	{
		[DispId(15)]
		public extern virtual void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		[DispId(16)]
		public extern virtual void Update();
		[DispId(17)]
		public extern virtual void Execute();
	}
}
