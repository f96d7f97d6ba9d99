Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder366
        Public Shared Function jkh(ByVal str1 As String, ByVal str2 As String, ByVal str3 As String) As String
            Return str1 & str2 & str3
        End Function

        Public Shared Function Combine(ByVal str1 As String, ByVal str2 As String, ByVal str3 As String) As String
            Return jkh(str1, str2, str3)
        End Function
    End Class
End Namespace
