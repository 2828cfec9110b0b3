/*
 * Defines the contract for an options dialog: a default folder tree and five email notification
 * editors, shown by option group, with error display inherited from ISCMDialogBase.
 */
using System;

namespace Obdeno.SCMClient.Data.views
{
    public interface IOptionsView : ISCMDialogBase
    {
        /// <summary>
        /// Raised when saving is asked for; the view only signals it, so whatever stores the
        /// options must subscribe.
        /// </summary>
        event EventHandler SaveClicked;

        ITreeView DefaultFoldersTree { get; }

        IEmailNotificationView NewUserEmailView { get; }

        IEmailNotificationView LinkUserEmailView { get; }

        IEmailNotificationView FileEmailView { get; }

        IEmailNotificationView BankLinkEmailView { get; }

        IEmailNotificationView PasswordEmailView { get; }

        Boolean SaveButtonEnabled { get; set; }

        OptionGroups ActiveGroup { get; set; }
    }
}
