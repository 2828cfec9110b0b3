using System;

namespace VALNEVIK.KM.Lib.Core.Data
{
	/// <summary>
	/// Raised by DAC when a database call fails; the SqlException is the inner exception.
	/// </summary>
	public class DACException : Exception
	{
		public DACException(string message) : base(message) { }
		public DACException(string message, Exception inner) : base(message, inner) { }
	}
}
