Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2752
        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef intProcessId As Integer) As Integer
        End Function

        ''' <summary>The window's thread; intProcessId gets the id of the process that owns it.</summary>
        Public Shared Function kgt(ByVal hWnd As Integer, ByRef intProcessId As Integer) As Integer
            Return GetWindowThreadProcessId(New IntPtr(hWnd), intProcessId)
        End Function
    End Class
End Namespace
