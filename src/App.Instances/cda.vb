Namespace Global.App.Instances
    Friend NotInheritable Class cda
        Public Shared Function lep() As DateTime
            Return DateTime.Now
        End Function
    End Class
End Namespace
