Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder185
        ''' <summary>Zero-based position of strFind in strText from intStart, -1 when absent.</summary>
        Public Shared Function htq(ByVal strText As String, ByVal strFind As String, ByVal intStart As Integer) As Integer
            Return strText.IndexOf(strFind, intStart, StringComparison.Ordinal)
        End Function
    End Class
End Namespace
