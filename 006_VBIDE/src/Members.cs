namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface of MembersClass.
    /// </summary>
    [CoClass(typeof(MembersClass))]
    public interface Members : _Members
    {
    }
}
