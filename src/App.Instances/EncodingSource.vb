Namespace Global.App.Instances
    Friend NotInheritable Class EncodingSource
        Public Shared Function GetCurrent() As Object
            Return SynoNor.My.Settings.LastInterface
        End Function
    End Class
End Namespace
