''' <summary>
''' One recording or preview session: its state, its encoder processes and the names of its files.
''' Stream 0 is the main source and stream 1 the second source of a dual encode; index 2 is the
''' third encoder slot the encoder messages know.
''' </summary>
Public Class clsActiveRecording
    Public BaseFileName As String = funcGetFilenameFromDateTime()
    Public BroadcastUID As String = BaseFileName
    Public IsPreview, IsDualEncode, IsPaused, HasBeenPaused, HasVideo, AudioOnMic, Stopping As Boolean
    Public BroadcastFailed, DisableTimeElapsedDisplay, DisableVUMeter, EncoderHasConfirmedStreamStartTime, NextStreamOKToStart As Boolean
    Public HasAudio(2) As Boolean
    ''' <summary>Video bitrate of each stream in kbit/s.</summary>
    Public VideoBitrate() As Integer = {2500, 2500, 2500}
    Public PTZURL(1) As String
    Public StartTime(2) As DateTime
    Public StreamStartRetryCount(2) As Integer
    Public EncodeProcess(2) As Process
    ''' <summary>Number of the part each stream writes; a pause or a restart moves on to the next.</summary>
    Public PartNo(2) As Integer
    Public LastPausedAt, LiveBroadcastLastRegisteredAt As DateTime
    Public TotalPauseTimeSecs As Double
    Public DualEncodeOffsetSecs As Integer
    Public RecordingFailedReason As String = ""

    ''' <summary>The id of a stream's encoder; 0, as for no process, once it has exited.</summary>
    Public ReadOnly Property EncodeProcessID(ByVal intStream As Integer) As Integer
        Get
            Return If(EncodeProcess(intStream) Is Nothing OrElse EncodeProcess(intStream).HasExited, 0, EncodeProcess(intStream).Id)
        End Get
    End Property

    ''' <summary>
    ''' The part a stream writes, in the folder of unfinished files: BaseFileName.mp4, then
    ''' BaseFileName_1.mp4 and so on; stream 1 adds "_B" to the base name.
    ''' </summary>
    Public ReadOnly Property FnP(ByVal intStream As Integer) As String
        Get
            Return funcCombinePath(FileNames.IncompleteFilesFolder, BaseFileName & If(intStream = 1, "_B", "") & If(PartNo(intStream) > 0, "_" & PartNo(intStream), "") & ".mp4")
        End Get
    End Property

    ''' <summary>The finished file the joined parts of a stream make, in the recordings folder.</summary>
    Public ReadOnly Property FnP_PostFlatten(ByVal intStream As Integer) As String
        Get
            Return funcCombinePath(Prop.BaseMP4Path, BaseFileName & If(intStream = 1, "_B", "") & ".mp4")
        End Get
    End Property
End Class
