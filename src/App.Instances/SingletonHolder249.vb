Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder249
        Public Shared Function GetParent(ByVal ctlX As Control) As Control
            Return ctlX.Parent
        End Function
    End Class
End Namespace
