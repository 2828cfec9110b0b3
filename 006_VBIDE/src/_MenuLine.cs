namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Default interface of MenuLineClass. Its GUID is not carried by these declarations.
    /// </summary>
    [TypeLibType((short) 0x1050)]
    public interface _MenuLine
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68)]
        int ConnectEvents([In, MarshalAs(UnmanagedType.IDispatch)] object pdspSink);
        [DispId(0x69), MethodImpl(MethodImplOptions.InternalCall)]
        void DisconnectEvents([In] int hConnection);
    }
}
