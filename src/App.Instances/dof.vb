Namespace Global.App.Instances
    Friend NotInheritable Class dof
        Public Shared Function oby(ByVal ctlX As Control) As String
            Return ctlX.Text
        End Function
    End Class
End Namespace
