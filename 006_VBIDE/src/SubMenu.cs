namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Submenu returned by MenuItems.AddMenu. Its GUID is not carried by these declarations.
    /// </summary>
    [TypeLibType((short) 0x1040)]
    public interface SubMenu
    {
    }
}
