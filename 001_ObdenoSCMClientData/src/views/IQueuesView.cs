/*
 * Defines the queues screen as a queue tree and four grids, plus one enabled flag per toolbar
 * button that the owner can set and read back. Extending ISynchronizeInvoke lets code on other
 * threads check InvokeRequired and marshal view updates onto the view's own thread through Invoke
 * or BeginInvoke.
 */
using System.ComponentModel;

namespace Obdeno.SCMClient.Data.views
{
    public interface IQueuesView : IMainFormView, ISynchronizeInvoke
    {
        ITreeView TreeViewQueues { get; }

        /// <summary>
        /// Readable and settable, so the kind of context the queue tree is in can be switched and
        /// read back.
        /// </summary>
        QueueTreeContextTypes QueueTreeContext { get; set; }


        IDataGrid QueueFileGrid { get; }

        IDataGrid FileUploadGrid { get; }

        IDataGrid BankLinkFileList { get; }

        IDataGrid BankLinkUploadGrid { get; }

        bool SelectAllButtonEnabled { get; set; }

        bool SelectNoneButtonEnabled { get; set; }

        bool RefreshButtonEnabled { get; set; }

        bool UploadSelectedButtonEnabled { get; set; }

        bool UploadAllButtonEnabled { get; set; }

        bool DownloadSelectedButtonEnabled { get; set; }

        bool DownloadAllButtonEnabled { get; set; }

        bool DeleteSelectedButtonEnabled { get; set; }

        bool QueueFilePropertiesButtonEnabled { get; set; }

        bool QueueFileMarkAsReadButtonEnabled { get; set; }

        bool NotifyStaffButtonEnabled { get; set; }

        bool BankLinkEnableOnlineButtonEnabled { get; set; }

        bool BankLinkTakeOfflineButtonEnabled { get; set; }

        bool BankLinkDownloadButtonEnabled { get; set; }

        bool BankLinkDeleteButtonEnabled { get; set; }

    }
}
