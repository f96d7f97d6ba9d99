Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3332
        Public Shared Sub knn(ByVal lstX As List(Of String))
            lstX.Sort()
        End Sub
    End Class
End Namespace
