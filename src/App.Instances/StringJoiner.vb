Namespace Global.App.Instances
    Friend NotInheritable Class StringJoiner
        Public Shared Function nwx(ByVal str1 As String, ByVal str2 As String, ByVal str3 As String, ByVal str4 As String) As String
            Return str1 & str2 & str3 & str4
        End Function
    End Class
End Namespace
