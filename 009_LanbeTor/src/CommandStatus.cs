namespace LanbeTor
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// A command's status.
	/// </summary>
	public enum CommandStatus
	{

		/// <summary>
		/// The command is enabled and active.
		/// </summary>
		nrActiveCommand = 0,

		/// <summary>
		/// Put a check mark next to this command.
		/// </summary>
		nrCheckedCommand = 8,

		/// <summary>
		/// This value applies to the checked attribute of a menu item or tool bar button. It causes the item to be displayed as a radio button in the "on" state.
		/// </summary>
		nrRadioCheckedCommand = 512,

		/// <summary>
		/// The command is disabled.
		/// </summary>
		nrDisabledCommand = 2,
		/// <summary>
		/// Bit flag 0x1000, which can be combined with the other status bits.
		/// </summary>
		nrDefaultCommand = 4096,

		/// <summary>
		/// The command is grayed out.
		/// </summary>
		nrGrayedCommand = 1,
		/// <summary>
		/// Bit flag 0x10000, which lies outside the range of the lower status bits.
		/// </summary>
		nrInactiveCommand = 65536,

		/// <summary>
		/// Remove a check mark from this command.
		/// </summary>
		nrUnCheckedCommand = 16,

		/// <summary>
		/// A bitmask used to isolate the command status values.
		/// </summary>
		[TypeLibVar((System.Int16)0x40)]
		nrCommandStatusMask = 201227
	}
}
