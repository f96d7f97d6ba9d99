Namespace Global.App.Instances
    Friend NotInheritable Class LabelTextMatcher
        Public Shared Function nyv(ByVal strText As String, ByVal strStart As String) As Boolean
            Return strText.StartsWith(strStart)
        End Function
    End Class
End Namespace
