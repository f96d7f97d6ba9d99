Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder074
        Public Shared Function Read(ByVal tabX As TabControl) As TabPage
            Return tabX.TabPages(0)
        End Function
    End Class
End Namespace
