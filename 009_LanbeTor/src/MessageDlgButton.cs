/*
 * Lists dialog button values as bits that combine by OR; for example, nrOKCancelButtons 0x10000001
 * is nrCancelButton 0x10000000 with nrOKButton 1.
 */
namespace LanbeTor
{
    public enum MessageDlgButton
    {
        nrAbortButton = 0x8000000,
        nrCancelButton = 0x10000000,
        nrCloseButton = 0x4000000,
        nrContinueButton = 0x40000,
        nrDetailsButton = 0x20000000,
        nrHelpButton = 0x40000000,
        nrIgnoreButton = 0x20000,
        /// <summary>
        /// nrMaxButton has the same value, 0x40000000, as nrHelpButton, and nrMaxDisplayedButtons 5
        /// equals nrOKButton | nrYesAllButton.
        /// </summary>
        nrMaxButton = 0x40000000,
        nrMaxDisplayedButtons = 5,
        nrNoAllButton = 0x2000000,
        nrNoButton = 0x1000000,
        nrNoButtons = 0,
        nrOKButton = 1,
        nrOKCancelButtons = 0x10000001,
        nrRetryButton = 0x10000,
        nrSkipButton = 0x80000,
        nrYesAllButton = 4,
        nrYesButton = 2,
        nrYesNoButtons = 0x1000002,
        nrYesNoCancelButtons = 0x11000002
    }
}
