Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder413
        Public Shared Function jvd(ByVal strText As String, ByVal intLength As Integer) As String
            Return Left(strText, intLength)
        End Function

        ''' <summary>The saved entry's user and password, encrypted as TextTransformer.Apply decrypts them.</summary>
        Public Shared Function Extract(ByVal strText As String, ByVal intKey As Integer) As String
            Return funcEncrypt2(strText, intKey)
        End Function

        Public Shared Function Slice(ByVal strText As String, ByVal intLength As Integer) As String
            Return jvd(strText, intLength)
        End Function
    End Class
End Namespace
