Namespace Global.App.Instances
    Friend NotInheritable Class bb
        Public Shared Sub eyt(ByVal ctlX As Control, ByVal boolVisible As Boolean)
            ctlX.Visible = boolVisible
        End Sub
    End Class
End Namespace
