Namespace Global.App.Instances
    Friend NotInheritable Class ProcessKiller
        Public Shared Sub mms()
            For Each objProcess As Process In Process.GetProcessesByName(ProcessFlagChecker.EncoderName())
                Try
                    objProcess.Kill()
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
