Namespace Global.App.Instances
    Friend NotInheritable Class ListAppender
        Public Shared Sub lti(ByVal lstX As List(Of String), ByVal strValue As String)
            lstX.Add(strValue)
        End Sub
    End Class
End Namespace
