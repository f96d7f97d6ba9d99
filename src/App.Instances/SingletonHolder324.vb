Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder324
        Public Shared Function Read(ByVal ctlX As Control) As Integer
            Return ctlX.Height
        End Function
    End Class
End Namespace
