Namespace Global.App.Instances
    Friend NotInheritable Class cwo
        Public Shared Sub mry(ByVal ctlX As Control)
            ctlX.Refresh()
        End Sub
    End Class
End Namespace
