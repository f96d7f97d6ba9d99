Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder322
        Public Shared Function izx(ByVal objX As Object) As Object
            Return Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(objX)
        End Function
    End Class
End Namespace
