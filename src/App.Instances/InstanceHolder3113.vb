Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3113
        ''' <summary>Checks or unchecks a check box; other controls are enabled or disabled.</summary>
        Public Shared Sub mgm(ByVal ctlX As Control, ByVal boolState As Boolean)
            If TypeOf ctlX Is CheckBox Then
                CType(ctlX, CheckBox).Checked = boolState
            Else
                ctlX.Enabled = boolState
            End If
        End Sub
        Public Shared Sub SetChecked(ByVal ctlX As Control, ByVal boolState As Boolean)
            mgm(ctlX, boolState)
        End Sub
        Public Shared Sub SetState(ByVal ctlX As Control, ByVal boolState As Boolean)
            mgm(ctlX, boolState)
        End Sub
    End Class
End Namespace
