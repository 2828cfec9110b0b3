Imports System.Runtime.InteropServices

''' <summary>
''' Shell file-icon wrapper: SHGetFileInfo fills SHFILEINFO with the icon the shell shows for a
''' file, or for an extension when USEFILEATTRIBUTES is set.
''' </summary>
Friend Class IconOverlay

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Friend Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    <Flags()> _
    Friend Enum FileInformationFlags As Integer
        SHGFI_SMALLICON = &H1
        USEFILEATTRIBUTES = &H10
        SHGFI_ICON = &H100
    End Enum

    <DllImport("shell32.dll", CharSet:=CharSet.Unicode)> _
    Friend Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As FileInformationFlags) As IntPtr
    End Function

End Class
