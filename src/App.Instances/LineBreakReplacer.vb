Namespace Global.App.Instances
    Friend NotInheritable Class LineBreakReplacer
        ''' <summary>The text on one line: its line breaks replaced by the separator, trimmed first when asked.</summary>
        Public Shared Function Replace(ByVal strText As String, ByVal strSeparator As String, ByVal boolTrim As Boolean) As String
            If boolTrim Then strText = Trim(strText)
            Return Strings.Replace(Strings.Replace(strText, vbCr, ""), vbLf, strSeparator)
        End Function
    End Class
End Namespace
