namespace LanbeTor
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// A command's type.
	/// </summary>
	public enum CommandType
	{

		/// <summary>
		/// A group command is a command in its own right, but it also serves as a container of other commands.
		/// </summary>
		nrGroupCommand = 4,

		/// <summary>
		/// A standard command.
		/// </summary>
		nrStandardCommand = 1,

		/// <summary>
		/// A submenu command is a place holder for (or a tool bar button adjacent to) another command bar object at a lower level.
		/// </summary>
		nrSubmenuCommand = 3,

		/// <summary>
		/// This command separates the items in a command bar menu.
		/// </summary>
		nrSeparatorCommand = 2,
		/// <summary>
		/// Zero value, which is the default for an uninitialized CommandType.
		/// </summary>
		nrNullCommand = 0,

		/// <summary>
		/// Don't use.
		/// </summary>
		[TypeLibVar((System.Int16)0x40)]
		nrLastCommandType = 5
	}
}
