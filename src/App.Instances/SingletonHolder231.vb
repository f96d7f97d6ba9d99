Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder231
        ''' <summary>The text on one line: its line breaks replaced by the separator, trimmed first when asked.</summary>
        Public Shared Function iek(ByVal strText As String, ByVal strSeparator As String, ByVal boolTrim As Boolean) As String
            If boolTrim Then strText = Trim(strText)
            Return Replace(Replace(strText, vbCr, ""), vbLf, strSeparator)
        End Function
    End Class
End Namespace
