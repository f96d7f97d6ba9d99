Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0473
        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function MoveWindow(ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal boolRepaint As Boolean) As Boolean
        End Function

        Public Shared Function lfg(ByVal hWnd As Integer, ByVal x As Integer, ByVal y As Integer, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal intRepaint As Integer) As Integer
            Return If(MoveWindow(New IntPtr(hWnd), x, y, intWidth, intHeight, intRepaint <> 0), 1, 0)
        End Function
    End Class
End Namespace
