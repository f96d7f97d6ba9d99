Namespace Global.App.Instances
    Friend NotInheritable Class StringConcatOp
        Public Shared Function oar(ByVal str1 As String, ByVal str2 As String) As String
            Return str1 & str2
        End Function

        Public Shared Function Concat(ByVal str1 As String, ByVal str2 As String) As String
            Return oar(str1, str2)
        End Function
    End Class
End Namespace
