Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2402
        Public Shared Sub kcp(ByVal ctlX As Control, ByVal boolEnabled As Boolean)
            ctlX.Enabled = boolEnabled
        End Sub

        Public Shared Sub SetEnabled(ByVal ctlX As Control, ByVal boolEnabled As Boolean)
            kcp(ctlX, boolEnabled)
        End Sub

        Public Shared Sub SetState(ByVal ctlX As Control, ByVal boolEnabled As Boolean)
            kcp(ctlX, boolEnabled)
        End Sub
    End Class
End Namespace
