Namespace Global.App.Instances
    Friend NotInheritable Class ddm
        Public Shared Sub ngd(ByVal ctlX As Control, ByVal boolVisible As Boolean)
            ctlX.Visible = boolVisible
        End Sub
    End Class
End Namespace
