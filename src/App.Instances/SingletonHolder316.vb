Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder316
        Public Shared Function iyl(ByVal lngX As Long) As String
            Return lngX.ToString()
        End Function
    End Class
End Namespace
