Namespace Global.App.Instances
    Friend NotInheritable Class Singleton358
        Public Shared Function fht(ByVal strA As String, ByVal strB As String) As String
            Return strA & strB
        End Function
    End Class
End Namespace
