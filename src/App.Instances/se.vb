Namespace Global.App.Instances
    Friend NotInheritable Class se
        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function GetDesktopWindow() As IntPtr
        End Function

        Public Shared Function ggr() As IntPtr
            Return GetDesktopWindow()
        End Function
    End Class
End Namespace
