Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4312
        Public Shared Function kzf(ByVal boolX As Boolean) As String
            Return boolX.ToString()
        End Function
    End Class
End Namespace
