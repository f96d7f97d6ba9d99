Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder413
        Public Shared Function jvd(ByVal strText As String, ByVal intLength As Integer) As String
            Return Left(strText, intLength)
        End Function

        Public Shared Function Extract(ByVal strText As String, ByVal intLength As Integer) As String
            Return jvd(strText, intLength)
        End Function

        Public Shared Function Slice(ByVal strText As String, ByVal intLength As Integer) As String
            Return jvd(strText, intLength)
        End Function
    End Class
End Namespace
