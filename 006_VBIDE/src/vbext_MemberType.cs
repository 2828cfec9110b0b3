namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Kind of a code member (Member.Type).
    /// </summary>
    public enum vbext_MemberType
    {
    }
}
