Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3792
        Public Shared Function ktb(ByVal objProcess As Process) As String
            Return objProcess.ProcessName
        End Function
    End Class
End Namespace
