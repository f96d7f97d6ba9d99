Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder349
        Public Shared Function jgj(ByVal dt1 As DateTime, ByVal dt2 As DateTime) As TimeSpan
            Return dt1.Subtract(dt2)
        End Function
    End Class
End Namespace
