namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Host application object; reached from MenuItems.Application. Its GUID is not carried by these declarations.
    /// </summary>
    [TypeLibType((short) 0x1040)]
    public interface Application
    {
    }
}
