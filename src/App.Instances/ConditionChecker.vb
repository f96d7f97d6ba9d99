Namespace Global.App.Instances
    Friend NotInheritable Class ConditionChecker
        Public Shared Function IsTrue(ByVal objX As Object) As Boolean
            Return CBool(objX)
        End Function
    End Class
End Namespace
