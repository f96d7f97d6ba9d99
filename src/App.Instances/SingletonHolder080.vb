Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder080
        Public Shared Function gut(ByVal strBase As String, ByVal str1 As String, ByVal str2 As String, ByVal str3 As String, ByVal str4 As String, ByVal str5 As String, ByVal str6 As String) As String
            Return SynoNor.Utils.funcCombinePath(strBase, str1, str2, str3, str4, str5, str6)
        End Function
        Public Shared Function CombinePath(ByVal strBase As String, ByVal str1 As String, ByVal str2 As String, ByVal str3 As String, ByVal str4 As String, ByVal str5 As String, ByVal str6 As String) As String
            Return gut(strBase, str1, str2, str3, str4, str5, str6)
        End Function
    End Class
End Namespace
