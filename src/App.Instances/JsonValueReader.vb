Namespace Global.App.Instances
    ''' <summary>
    ''' Reads the value of a key from flat JSON text; an absent key gives an empty string.
    ''' </summary>
    Friend NotInheritable Class JsonValueReader
        Public Shared Function GetValue(ByVal strJson As String, ByVal strKey As String) As Object
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strJson, """" & Text.RegularExpressions.Regex.Escape(strKey) & """\s*:\s*(""(?<v>(?:[^""\\]|\\.)*)""|(?<v>[^,}\s]+))")
            Return If(m.Success, Text.RegularExpressions.Regex.Unescape(m.Groups("v").Value), "")
        End Function
    End Class
End Namespace
