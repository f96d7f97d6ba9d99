Namespace Global.App.Instances
    Friend NotInheritable Class ProcessFlagChecker
        ''' <summary>True while an encoder process the program started runs.</summary>
        Public Shared Function mma() As Boolean
            Return SynoNor.frmMain.globLstEncodeProcess.ToArray().Any(Function(objProcess) Not objProcess.HasExited)
        End Function

        Public Shared Function IsActive() As Boolean
            Return mma()
        End Function
    End Class
End Namespace
