Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder026
        Public Shared Sub SetState(ByVal ctlX As Control, ByVal blnVisible As Boolean)
            ctlX.Visible = blnVisible
        End Sub

        Public Shared Sub hcs(ByVal ctlX As Control, ByVal blnVisible As Boolean)
            SetState(ctlX, blnVisible)
        End Sub
    End Class
End Namespace
