Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1212
        Public Shared Sub SetName(ByVal objItem As Object, ByVal strName As String)
            objItem.Text = strName
        End Sub
    End Class
End Namespace
