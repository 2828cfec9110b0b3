/*
 * Parameterless delegate type for Fetch handlers, kept out of COM by ComVisible(false).
 */
namespace VBIDE
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void ProjectTemplateEvents_FetchEventHandler();
}
