Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder419
        Public Shared Function jwo(ByVal objX As Object) As String
            Return CStr(objX)
        End Function

        Public Shared Function ToText(ByVal objX As Object) As String
            Return jwo(objX)
        End Function
    End Class
End Namespace
