Imports System.Runtime.InteropServices

''' <summary>
''' The Win32 calls that make the preview form a child of the window handed in with "/p".
''' </summary>
Public Class WindowsAPIClass

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <DllImport("user32.dll", EntryPoint:="GetWindowRect", SetLastError:=True)> _
    Private Shared Function GetWindowRectNative(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    ' GetWindowLong reads the 32-bit style, which is all that the caller changes.
    <DllImport("user32.dll", EntryPoint:="GetWindowLong", SetLastError:=True)> _
    Public Shared Function GetWindowLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    <DllImport("user32.dll", SetLastError:=True)> _
    Public Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    End Function

    <DllImport("user32.dll", SetLastError:=True)> _
    Public Shared Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The window's bounds in screen coordinates.
    ''' </summary>
    Public Shared Function GetWindowRect(ByVal hwnd As Integer) As Rectangle
        Dim WindowRect As RECT
        If Not GetWindowRectNative(New IntPtr(hwnd), WindowRect) Then
            Throw New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error())
        End If
        Return Rectangle.FromLTRB(WindowRect.Left, WindowRect.Top, WindowRect.Right, WindowRect.Bottom)
    End Function

End Class
