Namespace Global.App.Instances
    Friend NotInheritable Class Singleton421
        Public Shared Function fwo(ByVal strText As String, ByVal aSeparators As Char()) As String()
            Return strText.Split(aSeparators)
        End Function
    End Class
End Namespace
