Namespace Global.App.Instances
    Friend NotInheritable Class cs
        Public Shared Function fcb(ByVal boolFileInfo As Boolean) As StackTrace
            Return New StackTrace(boolFileInfo)
        End Function
    End Class
End Namespace
