namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Single property returned by Properties.Item. Its GUID is not carried by these declarations.
    /// </summary>
    [TypeLibType((short) 0x1040)]
    public interface Property
    {
    }
}
