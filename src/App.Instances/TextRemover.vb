Namespace Global.App.Instances
    Friend NotInheritable Class TextRemover
        ''' <summary>The text with every occurrence of strFind removed, compared as intCompare (a CompareMethod) says.</summary>
        Public Shared Function RemoveAll(ByVal strText As String, ByVal strFind As String, ByVal intCompare As Integer) As String
            Return Replace(strText, strFind, "", 1, -1, CType(intCompare, CompareMethod)) & ""
        End Function
    End Class
End Namespace
