Namespace Global.App.Instances
    Friend NotInheritable Class NameFormatter
        Public Shared Function Format(ByVal strName As String) As String
            Return strName
        End Function
    End Class
End Namespace
