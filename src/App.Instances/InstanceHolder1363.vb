Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1363
        Public Shared Function lpk(ByVal objX As Object) As Integer
            Return CInt(objX)
        End Function
        Public Shared Function ToInteger(ByVal objX As Object) As Integer
            Return lpk(objX)
        End Function
    End Class
End Namespace
