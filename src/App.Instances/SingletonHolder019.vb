Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder019
        Public Shared Sub ggh(ByVal strProcessName As String)
            SynoNor.Utils.subTerminateAllProcessesWithName(strProcessName)
        End Sub
    End Class
End Namespace
