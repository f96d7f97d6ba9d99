Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder336
        Public Shared Sub jdh(ByVal tmrX As Timer, ByVal intInterval As Integer)
            tmrX.Interval = intInterval
        End Sub
    End Class
End Namespace
