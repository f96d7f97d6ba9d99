Namespace Global.App.Instances
    Friend NotInheritable Class ControlToggle
        Public Shared Sub SetState(ByVal ctlX As Control, ByVal blnVisible As Boolean)
            ctlX.Visible = blnVisible
        End Sub
    End Class
End Namespace
