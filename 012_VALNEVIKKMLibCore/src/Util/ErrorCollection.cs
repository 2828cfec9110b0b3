using System.Collections.Generic;

namespace VALNEVIK.KM.Lib.Core.Util
{
	/// <summary>
	/// Errors gathered by an operation; empty when it went well.
	/// </summary>
	public class ErrorCollection : List<string>
	{
	}
}
