Namespace Global.App.Instances
    Friend NotInheritable Class TextTransformer
        Public Shared Function Apply(ByVal strX As String, ByVal intKey As Integer) As String
            Return funcDecrypt2(strX, intKey)
        End Function
    End Class
End Namespace
