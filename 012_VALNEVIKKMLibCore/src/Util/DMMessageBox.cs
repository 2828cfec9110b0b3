using System.Windows.Forms;

namespace VALNEVIK.KM.Lib.Core.Util
{
	/// <summary>
	/// Document Manager message boxes.
	/// </summary>
	public class DMMessageBox
	{
		public static void ShowErrorMessage(string sMessage)
		{
			MessageBox.Show(sMessage, "Document Manager", MessageBoxButtons.OK, MessageBoxIcon.Error);
		}
	}
}
