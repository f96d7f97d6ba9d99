Namespace Global.App.Instances
    Friend NotInheritable Class ProcessFlagChecker
        ''' <summary>True while an encoder process (the program's ffmpeg) runs.</summary>
        Public Shared Function mma() As Boolean
            Return Process.GetProcessesByName(EncoderName()).Length > 0
        End Function

        Public Shared Function IsActive() As Boolean
            Return mma()
        End Function

        Friend Shared Function EncoderName() As String
            Return IO.Path.GetFileNameWithoutExtension(Replace(SynoNor.Prop.FFMPEGFnP, "\", "/"))
        End Function
    End Class
End Namespace
