namespace VALNEVIK.KM.Lib.Core.Util
{
	/// <summary>
	/// String conversions.
	/// </summary>
	public class StringUtil
	{
		/// <summary>
		/// Converts to long; text that is no number gives 0.
		/// </summary>
		public static long ConvertToLong_NoException(string s)
		{
			long n;
			return long.TryParse(s, out n) ? n : 0;
		}
	}
}
