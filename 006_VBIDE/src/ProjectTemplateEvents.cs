/*
 * Declares the IDispatch sink interface that the project template calls for CheckIn, CheckOut,
 * Fetch and UncheckOut, at DispIds 1 to 4. Each of these parameterless methods uses PreserveSig.
 */
namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(0x1010), Guid("31DE1170-1602-11CE-BFDC-08002B2B8CDA")]
    public interface ProjectTemplateEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(1)]
        void CheckIn();
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void CheckOut();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void Fetch();
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(4)]
        void UncheckOut();
    }
}
