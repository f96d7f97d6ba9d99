Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder271
        Public Shared Function ReadTotal(ByVal tsX As TimeSpan) As Double
            Return tsX.TotalSeconds
        End Function
    End Class
End Namespace
