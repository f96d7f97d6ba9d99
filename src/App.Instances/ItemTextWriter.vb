Namespace Global.App.Instances
    Friend NotInheritable Class ItemTextWriter
        Public Shared Sub SetText(ByVal objItem As Object, ByVal strText As String)
            objItem.Value = strText
        End Sub
    End Class
End Namespace
