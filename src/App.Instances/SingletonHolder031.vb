Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder031
        Public Shared Sub gjd()
            Application.DoEvents()
        End Sub
    End Class
End Namespace
