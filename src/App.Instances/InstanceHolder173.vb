Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder173
        Public Shared Sub Apply(ByVal tabX As TabControl, ByVal tpX As TabPage)
            tabX.SelectedTab = tpX
        End Sub
    End Class
End Namespace
