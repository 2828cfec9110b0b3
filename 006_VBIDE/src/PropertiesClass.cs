/*
 * Declares the importable COM class behind the Properties collection. It offers lookup of a
 * Property by a VARIANT index and foreach enumeration through a marshalled COM enumerator.
 */
namespace VBIDE
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("0002E18A-0000-0000-C000-000000000046"), ClassInterface((short) 0), TypeLibType(2), DefaultMember("Item"), ComImport]
    public class PropertiesClass : _Properties, Properties, IEnumerable
    {
        /// <summary>
        /// Index is marshalled as a VARIANT struct, so any object type can be passed. By contrast,
        /// MenuItems.Item takes only a string index.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Property Item([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [TypeLibFunc((short) 1), DispId(-4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
    }
}
