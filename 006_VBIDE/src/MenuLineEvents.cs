/*
 * Declares the IDispatch sink interface for a menu line. Its only method, AfterClick at DispId 1,
 * uses PreserveSig.
 */
namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("EF404E1A-EDA6-101A-8DAF-00DD010F7EBB"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(0x1010)]
    public interface MenuLineEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(1)]
        void AfterClick();
    }
}
