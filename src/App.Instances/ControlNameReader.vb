Namespace Global.App.Instances
    Friend NotInheritable Class ControlNameReader
        Public Shared Function gpr(ByVal ctlX As Control) As String
            Return ctlX.Text
        End Function
    End Class
End Namespace
