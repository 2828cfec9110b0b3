/*
 * Parameterless delegate type for AfterClick handlers, kept out of COM by ComVisible(false).
 */
namespace VBIDE
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void MenuLineEvents_AfterClickEventHandler();
}
