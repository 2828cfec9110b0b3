/*
 * Wraps a registered COM collection of commands that can be indexed by name, changed with Add and
 * Remove, and walked with foreach.
 */
namespace LanbeTor
{
	using System.Runtime.InteropServices;
	using System.Reflection;

	/// <summary>
	/// A collection of iManage Work commands.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("62F8CCF2-3C71-11D2-8B38-00A0C970A730")]
	[DefaultMember("Item")]
	[ComImport(), TypeLibType((System.Int16)0x2)]
	public class CommandsClass : ICommands, Commands, System.Collections.IEnumerable
	{
		/// <summary>
		/// Dispatch identifier 0 makes Item the default member for late-bound callers, which
		/// matches the DefaultMember attribute on the class.
		/// </summary>
		[DispId(0)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual ICommand Item([In, MarshalAs(UnmanagedType.BStr)] string Name);
		[DispId(2)]
		public extern virtual void Add([In, MarshalAs(UnmanagedType.Interface)] ICommand Command, [In, MarshalAs(UnmanagedType.BStr)] string AddBefore);
		[DispId(3)]
		public extern virtual void Remove([In, MarshalAs(UnmanagedType.BStr)] string Name);
		/// <summary>
		/// Dispatch identifier -4 marks the COM enumerator, and the custom marshaler turns it into
		/// an IEnumerator so that foreach works.
		/// </summary>
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public extern virtual System.Collections.IEnumerator GetEnumerator();
	}
}
