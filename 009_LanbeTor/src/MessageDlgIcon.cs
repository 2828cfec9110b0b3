/*
 * Lists icon choices for the message dialog: named icons use -1 to -9, zero means no icon, and
 * nrIconCount is 10.
 */
namespace LanbeTor
{
    public enum MessageDlgIcon
    {
        nrDeleteIcon = -5,
        nrErrorIcon = -1,
        nrIconCount = 10,
        nrInformationIcon = -3,
        nrNoIcon = 0,
        nrQuestionIcon = -4,
        nrRecycleFileIcon = -6,
        nrRecycleFolderIcon = -7,
        nrRecycleMultipleIcon = -8,
        nrReplaceIcon = -9,
        nrWarningIcon = -2
    }
}
