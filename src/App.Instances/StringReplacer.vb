Namespace Global.App.Instances
    Friend NotInheritable Class StringReplacer
        Public Shared Function Replace(ByVal strText As String, ByVal strFind As String, ByVal strReplacement As String) As String
            Return Strings.Replace(strText, strFind, strReplacement) & ""
        End Function
    End Class
End Namespace
