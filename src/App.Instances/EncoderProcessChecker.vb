Namespace Global.App.Instances
    Friend NotInheritable Class EncoderProcessChecker
        ''' <summary>True while an encoder process the program started runs.</summary>
        Public Shared Function IsRunning() As Boolean
            Return OwnEncoders().Any(Function(objProcess) Not objProcess.HasExited)
        End Function

        ''' <summary>The encoder processes the main window started: the list its EndEncoderProcesses ends.</summary>
        Friend Shared Function OwnEncoders() As Process()
            Return Application.OpenForms.OfType(Of SynoNor.frmMain)().SelectMany(Function(frm) frm.globLstEncodeProcess.ToArray()).ToArray()
        End Function
    End Class
End Namespace
