Namespace Global.App.Instances
    Friend NotInheritable Class csd
        Public Shared Function miy(ByVal strText As String, ByVal intStart As Integer, ByVal intLength As Integer) As String
            Return strText.Substring(intStart, intLength)
        End Function
    End Class
End Namespace
