using System.IO;

namespace VALNEVIK.KM.Lib.Core.Util
{
	/// <summary>
	/// File helpers.
	/// </summary>
	public class FileUtil
	{
		/// <summary>
		/// Sets the attributes to Archive alone, which clears Read Only.
		/// </summary>
		public static void SetFileAttributeArchive(string sFilePath)
		{
			File.SetAttributes(sFilePath, FileAttributes.Archive);
		}
	}
}
