Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder160
        Public Shared Sub hnu(ByVal intMilliseconds As Integer)
            Threading.Thread.Sleep(intMilliseconds)
        End Sub
    End Class
End Namespace
