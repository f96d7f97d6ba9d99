Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder132
        Public Shared Function hhc() As String
            Return SynoNor.Prop.BaseMP4Path
        End Function

        Public Shared Function GetBaseFolder() As String
            Return hhc()
        End Function
    End Class
End Namespace
