Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder278
        Public Shared Sub igk()
            SynoNor.VUMeter.Reset()
        End Sub
    End Class
End Namespace
