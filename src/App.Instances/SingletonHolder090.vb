Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder090
        Public Shared Function gxb(ByVal aParts As String()) As String
            Return String.Concat(aParts)
        End Function
    End Class
End Namespace
