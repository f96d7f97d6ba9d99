Namespace Global.App.Instances
    Friend NotInheritable Class cdp
        Public Shared Function lfu(ByVal strProcessName As String) As Process()
            Return Process.GetProcessesByName(strProcessName)
        End Function
    End Class
End Namespace
