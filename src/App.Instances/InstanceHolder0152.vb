Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0152
        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function SendMessageTimeout(ByVal hWnd As IntPtr, ByVal intMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal intFlags As Integer, ByVal intTimeout As Integer, ByRef intResult As IntPtr) As IntPtr
        End Function

        ''' <summary>Sends a window message, waiting at most intTimeout ms; intResult gets the window's answer.</summary>
        Public Shared Function jch(ByVal hWnd As Integer, ByVal intMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal intFlags As Integer, ByVal intTimeout As Integer, ByRef intResult As Integer) As Integer
            Dim ptrResult As IntPtr
            Dim intReturn As Integer = SendMessageTimeout(New IntPtr(hWnd), intMsg, New IntPtr(wParam), New IntPtr(lParam), intFlags, intTimeout, ptrResult).ToInt32()
            intResult = ptrResult.ToInt32()
            Return intReturn
        End Function
    End Class
End Namespace
