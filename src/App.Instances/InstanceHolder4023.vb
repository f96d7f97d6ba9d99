Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4023
        Public Shared Function GetTicks(ByVal dtX As Date) As Long
            Return dtX.Ticks
        End Function
    End Class
End Namespace
