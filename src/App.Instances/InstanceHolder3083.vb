Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3083
        Public Shared Function mgc(ByVal dt1 As DateTime, ByVal dt2 As DateTime) As Integer
            Return DateTime.Compare(dt1, dt2)
        End Function
    End Class
End Namespace
