Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder269
        Public Shared Sub Apply(ByVal ctlX As Control, ByVal ptX As Point)
            ctlX.Location = ptX
        End Sub
    End Class
End Namespace
