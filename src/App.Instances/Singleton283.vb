Namespace Global.App.Instances
    Friend NotInheritable Class Singleton283
        Public Shared Sub SetText(ByVal ctlX As Control, ByVal strText As String)
            ctlX.Text = strText
        End Sub
    End Class
End Namespace
