Namespace Global.App.Instances
    Friend NotInheritable Class dnj
        ''' <summary>Zero-based position of strFind in strText, -1 when absent.</summary>
        Public Shared Function oaf(ByVal strText As String, ByVal strFind As String) As Integer
            Return strText.IndexOf(strFind, StringComparison.Ordinal)
        End Function
    End Class
End Namespace
