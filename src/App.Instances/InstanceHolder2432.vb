Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2432
        Public Shared Function kcx(ByVal ctlX As Control) As String
            Return ctlX.Text
        End Function

        Public Shared Function GetText(ByVal ctlX As Control) As String
            Return kcx(ctlX)
        End Function

        Public Shared Function GetValue(ByVal ctlX As Control) As String
            Return kcx(ctlX)
        End Function
    End Class
End Namespace
