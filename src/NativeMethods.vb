Imports System.Runtime.InteropServices

''' <summary>
''' The Windows calls the program makes on the encoder's windows, with window handles as integers.
''' </summary>
Friend NotInheritable Class NativeMethods
    <DllImport("user32.dll")>
    Friend Shared Function GetDesktopWindow() As IntPtr
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function FindWindowEx(ByVal hWndParent As IntPtr, ByVal hWndAfter As IntPtr, ByVal strClass As String, ByVal strTitle As String) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function MoveWindow(ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal boolRepaint As Boolean) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function SendMessageTimeout(ByVal hWnd As IntPtr, ByVal intMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal intFlags As Integer, ByVal intTimeout As Integer, ByRef intResult As IntPtr) As IntPtr
    End Function

    ''' <summary>The handles of the child windows of hWndParent whose class is strClass.</summary>
    Friend Shared Function FindChildWindows(ByVal hWndParent As IntPtr, ByVal strClass As String) As List(Of Integer)
        Dim lstHandles As New List(Of Integer)
        Dim hWnd As IntPtr = FindWindowEx(hWndParent, IntPtr.Zero, strClass, Nothing)
        Do While hWnd <> IntPtr.Zero
            lstHandles.Add(hWnd.ToInt32())
            hWnd = FindWindowEx(hWndParent, hWnd, strClass, Nothing)
        Loop
        Return lstHandles
    End Function

    ''' <summary>Moves and sizes a window; 1 on success, 0 on failure.</summary>
    Friend Shared Function MoveWindow(ByVal hWnd As Integer, ByVal x As Integer, ByVal y As Integer, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal intRepaint As Integer) As Integer
        Return If(MoveWindow(New IntPtr(hWnd), x, y, intWidth, intHeight, intRepaint <> 0), 1, 0)
    End Function

    ''' <summary>Sends a window message, waiting at most intTimeout ms; intResult gets the window's answer.</summary>
    Friend Shared Function SendMessageTimeout(ByVal hWnd As Integer, ByVal intMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal intFlags As Integer, ByVal intTimeout As Integer, ByRef intResult As Integer) As Integer
        Dim ptrResult As IntPtr
        Dim intReturn As Integer = SendMessageTimeout(New IntPtr(hWnd), intMsg, New IntPtr(wParam), New IntPtr(lParam), intFlags, intTimeout, ptrResult).ToInt32()
        intResult = ptrResult.ToInt32()
        Return intReturn
    End Function
End Class
