Namespace Global.App.Instances
    Friend NotInheritable Class ProcessKiller
        ''' <summary>Kills the encoder processes the program started that still run.</summary>
        Public Shared Sub mms()
            For Each objProcess As Process In ProcessFlagChecker.OwnEncoders()
                Try
                    If Not objProcess.HasExited Then objProcess.Kill()
                Catch ex As Exception
                    SynoNor.Utils.subLogErr(ex, "")
                End Try
            Next
        End Sub

        Public Shared Sub Execute()
            mms()
        End Sub
    End Class
End Namespace
