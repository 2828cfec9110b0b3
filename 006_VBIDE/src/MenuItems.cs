/*
 * Declares the COM interface for a menu's item collection. Through it, items are looked up by
 * string, counted, enumerated, added as plain lines or submenus, and removed. Every member is an
 * InternalCall extern dispatched by DispId, so no managed logic runs here.
 */
namespace VBIDE
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [DefaultMember("Item"), ComImport, Guid("EF404E12-EDA6-101A-8DAF-00DD010F7EBB"), TypeLibType((short) 0x1050)]
    public interface MenuItems : IEnumerable
    {
        /// <summary>
        /// Item accepts its index only as a BStr string. It returns a late-bound IDispatch object
        /// rather than a typed menu item.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object Item([In, MarshalAs(UnmanagedType.BStr)] string Index);
        [DispId(1)]
        Application Application { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(2)]
        object Parent { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.IDispatch)] get; }
        /// <summary>
        /// The new keyword hides IEnumerable.GetEnumerator behind a version that is marshalled from
        /// the COM enumerator at DispId -4.
        /// </summary>
        [TypeLibFunc((short) 1), DispId(-4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
        [DispId(10)]
        int Count { [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [MethodImpl(MethodImplOptions.InternalCall), DispId(100)]
        [return: MarshalAs(UnmanagedType.Interface)]
        MenuLine Add([In, MarshalAs(UnmanagedType.BStr)] string bstrCaption);
        [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SubMenu AddMenu([In, MarshalAs(UnmanagedType.BStr)] string bstrCaption);
        /// <summary>
        /// Remove takes the item as an IDispatch object and returns an int from the COM side, which
        /// nothing here interprets.
        /// </summary>
        [DispId(0x66), MethodImpl(MethodImplOptions.InternalCall)]
        int Remove([In, MarshalAs(UnmanagedType.IDispatch)] object MenuItem);
    }
}
