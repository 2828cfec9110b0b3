namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Scope of a code member (Member.Scope).
    /// </summary>
    public enum vbext_Scope
    {
    }
}
