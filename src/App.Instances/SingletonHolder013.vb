Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder013
        Public Shared Function gex(ByVal intX As Integer) As Double
            Return CDbl(intX)
        End Function
    End Class
End Namespace
