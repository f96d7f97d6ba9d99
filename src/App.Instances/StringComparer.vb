Namespace Global.App.Instances
    Friend NotInheritable Class StringComparer
        Public Shared Function mpm(ByVal str1 As String, ByVal str2 As String, ByVal boolIgnoreCase As Boolean) As Integer
            Return String.Compare(str1, str2, boolIgnoreCase)
        End Function

        Public Shared Function Compare(ByVal str1 As String, ByVal str2 As String, ByVal boolIgnoreCase As Boolean) As Integer
            Return mpm(str1, str2, boolIgnoreCase)
        End Function
    End Class
End Namespace
