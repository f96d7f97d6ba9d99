Namespace Global.App.Instances
    Friend NotInheritable Class StringMatcher
        Public Shared Function oal(ByVal strText As String, ByVal strPart As String) As Boolean
            Return strText.Contains(strPart)
        End Function

        Public Shared Function Matches(ByVal strText As String, ByVal strPart As String) As Boolean
            Return oal(strText, strPart)
        End Function
    End Class
End Namespace
