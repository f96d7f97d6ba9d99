Namespace Global.App.Instances
    Friend NotInheritable Class Singleton363
        Public Shared Function GetValue(ByVal objItem As Object) As Object
            Return objItem.Description
        End Function
    End Class
End Namespace
