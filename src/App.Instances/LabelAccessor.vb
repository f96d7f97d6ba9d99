Namespace Global.App.Instances
    Friend NotInheritable Class LabelAccessor
        Public Shared Function GetName(ByVal ctlX As Control) As String
            Return ctlX.Name
        End Function
    End Class
End Namespace
