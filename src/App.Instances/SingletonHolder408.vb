Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder408
        Public Shared Sub jtz(ByVal ctlX As Control, ByVal strText As String)
            ctlX.Text = strText
        End Sub
    End Class
End Namespace
