Namespace Global.App.Instances
    Friend NotInheritable Class EncoderProcessKiller
        ''' <summary>Kills the encoder processes the program started that still run.</summary>
        Public Shared Sub KillAll()
            For Each objProcess As Process In EncoderProcessChecker.OwnEncoders()
                Try
                    If Not objProcess.HasExited Then objProcess.Kill()
                Catch ex As Exception
                    SynoNor.Utils.subLogErr(ex, "")
                End Try
            Next
        End Sub
    End Class
End Namespace
