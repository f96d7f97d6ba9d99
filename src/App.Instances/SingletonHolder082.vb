Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder082
        Public Shared Function gvf(ByVal objX As Object) As String
            Return CStr(objX)
        End Function

        Public Shared Function ToText(ByVal objX As Object) As String
            Return gvf(objX)
        End Function
    End Class
End Namespace
