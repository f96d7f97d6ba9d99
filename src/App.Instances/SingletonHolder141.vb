Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder141
        Public Shared Function hjg(ByVal dblX As Double) As Double
            Return Math.Round(dblX)
        End Function
        Public Shared Function Round(ByVal dblX As Double) As Double
            Return hjg(dblX)
        End Function
    End Class
End Namespace
