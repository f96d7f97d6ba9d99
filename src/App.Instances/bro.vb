Namespace Global.App.Instances
    Friend NotInheritable Class bro
        Public Shared Function khh(ByVal intProcessId As Integer) As Process
            Return Process.GetProcessById(intProcessId)
        End Function
    End Class
End Namespace
