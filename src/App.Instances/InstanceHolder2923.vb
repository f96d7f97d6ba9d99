Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2923
        Public Shared Function Convert(ByVal objX As Object) As String
            Return CStr(objX)
        End Function
    End Class
End Namespace
