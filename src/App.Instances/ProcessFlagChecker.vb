Namespace Global.App.Instances
    Friend NotInheritable Class ProcessFlagChecker
        ''' <summary>True while an encoder process the program started runs.</summary>
        Public Shared Function mma() As Boolean
            Return OwnEncoders().Any(Function(objProcess) Not objProcess.HasExited)
        End Function

        Public Shared Function IsActive() As Boolean
            Return mma()
        End Function

        ''' <summary>The encoder processes the main window started: the list its EndEncoderProcesses ends.</summary>
        Friend Shared Function OwnEncoders() As Process()
            Return Application.OpenForms.OfType(Of SynoNor.frmMain)().SelectMany(Function(frm) frm.globLstEncodeProcess.ToArray()).ToArray()
        End Function
    End Class
End Namespace
