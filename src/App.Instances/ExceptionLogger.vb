Namespace Global.App.Instances
    ''' <summary>
    ''' Writes an exception to the log file.
    ''' </summary>
    Friend NotInheritable Class ExceptionLogger
        Public Shared Sub Log(ByVal ex As Exception)
            subLog(ex.ToString)
        End Sub
    End Class
End Namespace
