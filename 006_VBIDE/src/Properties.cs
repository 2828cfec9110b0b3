namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface of PropertiesClass.
    /// </summary>
    [CoClass(typeof(PropertiesClass))]
    public interface Properties : _Properties
    {
    }
}
