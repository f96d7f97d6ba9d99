Namespace Global.App.Instances
    Friend NotInheritable Class Singleton429
        Public Shared Sub fym(ByVal lngMilliseconds As Long)
            SynoNor.Utils.subWait(lngMilliseconds)
        End Sub
    End Class
End Namespace
