Imports System.Runtime.InteropServices

''' <summary>
''' The shell32 call and constants IconReader uses to get a file type's or a folder's icon.
''' </summary>
Public Class Shell32
    Public Const MAX_PATH As Integer = 260
    Public Const SHGFI_ICON As UInteger = &H100
    Public Const SHGFI_LARGEICON As UInteger = &H0
    Public Const SHGFI_SMALLICON As UInteger = &H1
    Public Const SHGFI_OPENICON As UInteger = &H2
    Public Const SHGFI_USEFILEATTRIBUTES As UInteger = &H10
    Public Const SHGFI_LINKOVERLAY As UInteger = &H8000
    Public Const FILE_ATTRIBUTE_DIRECTORY As UInteger = &H10
    Public Const FILE_ATTRIBUTE_NORMAL As UInteger = &H80

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    <DllImport("shell32", CharSet:=CharSet.Auto)> _
    Public Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As UInteger, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As UInteger, ByVal uFlags As UInteger) As IntPtr
    End Function
End Class
