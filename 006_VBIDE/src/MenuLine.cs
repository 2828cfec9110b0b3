namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface of MenuLineClass, returned by MenuItems.Add.
    /// </summary>
    [CoClass(typeof(MenuLineClass))]
    public interface MenuLine : _MenuLine, MenuLineEvents_Event
    {
    }
}
