Namespace Global.App.Instances
    ''' <summary>
    ''' The program's own strings, each under its key: a call answers "str" and its number.
    ''' </summary>
    Friend NotInheritable Class StringResolver
        Public Shared Function GetString(ByVal intId As Integer) As String
            Return "str" & intId
        End Function

        ' The name some pieces of the form call the table by.
        Public Shared Function drc(ByVal intId As Integer) As String
            Return GetString(intId)
        End Function
    End Class
End Namespace
