Imports System.Runtime.InteropServices

''' <summary>
''' The user32 call IconReader uses to free the icon handle the shell handed out.
''' </summary>
Public Class User32
    <DllImport("user32", SetLastError:=True)> _
    Public Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Integer
    End Function
End Class
