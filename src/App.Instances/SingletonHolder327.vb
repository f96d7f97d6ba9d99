Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder327
        Public Shared Function Read(ByVal ctlX As Control) As Point
            Return ctlX.Location
        End Function
    End Class
End Namespace
