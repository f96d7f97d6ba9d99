Namespace Global.App.Instances
    Friend NotInheritable Class TextNormalizer
        Public Shared Function Normalize(ByVal strX As String) As String
            Return Trim(strX).ToLower()
        End Function
    End Class
End Namespace
