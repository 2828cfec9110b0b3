/*
 * Base for dialog views such as the options view: shows an error message or clears it.
 */
namespace Obdeno.SCMClient.Data.views
{
    public interface ISCMDialogBase
    {
        void ShowError(string errorMessage);

        void HideError();
    }
}
