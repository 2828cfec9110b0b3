/*
 * Collection of Property objects, indexed through Item and enumerated through GetEnumerator, both
 * forwarded to the COM object.
 */
namespace VBIDE
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Default interface of PropertiesClass. Its GUID is not carried by these declarations.
    /// </summary>
    [DefaultMember("Item"), TypeLibType((short) 0x10c0)]
    public interface _Properties : IEnumerable
    {
        /// <summary>
        /// DispId 0 pairs with DefaultMember("Item"), and Index is a VARIANT, so the COM object
        /// decides which kinds of index it accepts.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Property Item([In, MarshalAs(UnmanagedType.Struct)] object Index);
        /// <summary>
        /// TypeLibFunc 1 is the restricted flag, which hides this member from type-library browsers
        /// while DispId -4 still serves enumeration.
        /// </summary>
        [TypeLibFunc((short) 1), DispId(-4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
    }
}
