Namespace Global.App.Instances
    Friend NotInheritable Class mc
        Public Shared Function fui(ByVal lstX As List(Of Integer)) As Integer
            Return lstX.Count
        End Function
    End Class
End Namespace
