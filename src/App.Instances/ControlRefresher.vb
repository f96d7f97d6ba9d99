Namespace Global.App.Instances
    Friend NotInheritable Class ControlRefresher
        Public Shared Sub Apply(ByVal ctlX As Control)
            ctlX.Refresh()
        End Sub
    End Class
End Namespace
