Namespace Global.App.Instances
    Friend NotInheritable Class ItemValueWriter
        Public Shared Sub SetValue(ByVal objItem As Object, ByVal strValue As String)
            objItem.Description = strValue
        End Sub
    End Class
End Namespace
