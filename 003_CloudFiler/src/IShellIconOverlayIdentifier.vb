Imports System.Runtime.InteropServices


''' <summary>
''' IshellIconverlayIdentifier, Native code interface
''' templete for the class that will provide icon overlay 
''' proceesing to Shell.dll
''' </summary>
''' <remarks></remarks>
<ComImport()> _
<InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
<Guid("E9CD7D58-35DD-40c1-B7ED-F5E919A72D04")> _
<ComVisible(False)> _
Public Interface IShellIconOverlayIdentifier

    ''' <summary>
    ''' Check if icon is member of Shell
    ''' </summary>
    ''' <param name="path">Current filepath</param>
    ''' <param name="attributes">File system attribute</param>
    ''' <returns>
    ''' S_OK if the object associated with the path is a member of the set of objects that the handler can process. 
    ''' The Shell will call the GetOverlayInfo and GetPriority methods.
    ''' S_FALSE if the object associated with the path is not a member of the set of objects that the handler can process. 
    ''' The Shell will not call the GetOverlayInfo and GetPriority methods.
    ''' </returns>
    ''' <remarks></remarks>
    <PreserveSig()> _
    Function IsMemberOf(<MarshalAs(UnmanagedType.LPWStr)> ByVal path As String, ByVal attributes As UInt32) As Integer

    ''' <summary>
    ''' Request the location and index of this handler's icon overlay.
    ''' </summary>
    ''' <param name="iconFileBuffer">buffer Address of a pointer to a buffer that holds the full path of the file that contains the icon overlay image.</param>
    ''' <param name="iconFileBufferSize">iconFileBufferSize Size of the buffer pointed to by  </param>
    ''' <param name="iconIndex">Position of the icon within the file.</param>
    ''' <param name="flags">Overlay flags.  Use a combination of the flags defined in the ISIOI_ enumeration. </param>
    ''' <returns>S_OK if the method succeeds.</returns>
    ''' <remarks></remarks>
    <PreserveSig()> _
    Function GetOverlayInfo(ByVal iconFileBuffer As IntPtr, ByVal iconFileBufferSize As Integer, ByRef iconIndex As Integer, ByRef flags As UInteger) As Integer

    ''' <summary>
    ''' Request the id priority for this handler
    ''' </summary>
    ''' <param name="priority">The priority of the handler. 
    ''' If set to 0, the highest priority, the Shell will use this handler if allowed. If set to 100, the lowest priority, 
    ''' the Shell will not use this handler.  priority must be set to a value between zero and 100 inclusive. </param>
    ''' <returns>S_OK if method succeeds</returns>
    ''' <remarks></remarks>
    <PreserveSig()> _
    Function GetPriority(ByRef priority As Integer) As Integer

End Interface
