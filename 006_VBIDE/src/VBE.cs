namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Root object of the extensibility model; reached from Member.VBE. Its GUID is not carried by these declarations.
    /// </summary>
    [TypeLibType((short) 0x1040)]
    public interface VBE
    {
    }
}
