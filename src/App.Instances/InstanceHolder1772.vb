Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1772
        Public Shared Function jvb(ByVal lstX As List(Of String), ByVal intIndex As Integer) As String
            Return lstX(intIndex)
        End Function
    End Class
End Namespace
