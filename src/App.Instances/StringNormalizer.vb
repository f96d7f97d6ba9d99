Namespace Global.App.Instances
    Friend NotInheritable Class StringNormalizer
        Public Shared Function nyd(ByVal strText As String) As String
            Return LCase(Trim(strText))
        End Function

        Public Shared Function Normalize(ByVal strText As String) As String
            Return nyd(strText)
        End Function
    End Class
End Namespace
