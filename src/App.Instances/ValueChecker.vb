Namespace Global.App.Instances
    Friend NotInheritable Class ValueChecker
        Public Shared Function Check(ByVal objX As Object) As Boolean
            Return IsNumeric(objX)
        End Function
    End Class
End Namespace
