Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder296
        Public Shared Function itv(ByVal strMessage As String) As Exception
            Return New Exception(strMessage)
        End Function
        Public Shared Function CreateException(ByVal strMessage As String) As Exception
            Return itv(strMessage)
        End Function
    End Class
End Namespace
