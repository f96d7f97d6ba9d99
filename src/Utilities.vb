Imports System.IO

''' <summary>
''' Helpers of the post-recording processing and the publishing queue.
''' </summary>
Public Class Utilities
    Public Shared Function PathCombine(ByVal strBase As String, ByVal strNext As String, ByVal str1 As String, ByVal str2 As String, ByVal str3 As String, ByVal str4 As String, ByVal str5 As String) As String
        Return funcPathCombine(strBase, strNext, str1, str2, str3, str4, str5)
    End Function

    Public Shared Function GetComboValue(ByVal cbo As ComboBox, ByVal strIfNull As String) As String
        Return CStr(funcGetComboboxSelectedValue(cbo, strIfNull))
    End Function

    Public Shared Function ShowTimeFromSecs(ByVal decSecs As Decimal) As String
        Return funcSecsToLongTimeString(CDbl(decSecs))
    End Function

    ''' <summary>
    ''' The length of a media file in seconds as ffprobe reads it; 0 when it cannot be read.
    ''' </summary>
    Public Shared Function GetMediaSeconds(ByVal strFnP As String) As Double
        Try
            If Not File.Exists(strFnP) Then Return 0
            Using p As Process = Process.Start(New ProcessStartInfo(FileNames.FfprobePath, "-v error -show_entries format=duration -of csv=p=0 """ & strFnP & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Dim strOut As String = p.StandardOutput.ReadToEnd().Trim()
                p.WaitForExit()
                Dim dblSecs As Double
                If Double.TryParse(strOut, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblSecs) Then Return dblSecs
            End Using
        Catch ex As Exception
            subLogErr(ex)
        End Try
        Return 0
    End Function

    Public Shared Function GetMediaDuration(ByVal strFnP As String) As Decimal
        Return CDec(GetMediaSeconds(strFnP))
    End Function
End Class

''' <summary>
''' Where the encoder tools and the recorded parts are.
''' </summary>
Public Class FileNames
    ''' <summary>The recorder writes BaseFileName.mp4 and its further parts _1, _2 … here.</summary>
    Public Shared IncompleteFilesFolder As String = funcCombinePath(Application.StartupPath, "Incomplete")
    '''<summary>Finished files waiting in the publishing queue, each with its data file.</summary>
    Public Shared PublishFolder As String = funcCombinePath(Application.StartupPath, "Publish")

    ''' <summary>The bundled ffmpeg where it is installed, else the one on the PATH.</summary>
    Public Shared ReadOnly Property FfmpegPath As String
        Get
            Return If(File.Exists(Prop.FFMPEGFnP), Prop.FFMPEGFnP, "ffmpeg")
        End Get
    End Property

    Public Shared ReadOnly Property FfprobePath As String
        Get
            Return If(File.Exists(Prop.FFMPEGFnP), Path.Combine(Path.GetDirectoryName(Prop.FFMPEGFnP), "ffprobe.exe"), "ffprobe")
        End Get
    End Property
End Class

''' <summary>
''' Indexes of QueueItem.MP4FnP: the 540p video, then the audio-only file.
''' </summary>
Public Enum Quality
    QualityHeight540p = 0
    EncodingOnlyAudio = 1
End Enum

''' <summary>
''' File and text helpers of the upload.
''' </summary>
Public Class indBasics
    Public Shared Function funcFileExists(ByVal strFnP As String) As Boolean
        Return Utils.funcFileExists(strFnP)
    End Function

    Public Shared Function funcGetFileSize(ByVal strFnP As String) As Long
        Return funcFilesize(strFnP)
    End Function

    ''' <summary>The upload's stream id: the leading digits of the file name, else the name without extension.</summary>
    Public Shared Function getStreamIDFromFileName(ByVal strFnP As String) As String
        Dim strName As String = Path.GetFileNameWithoutExtension(strFnP)
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strName, "^\d+")
        Return If(m.Success, m.Value, strName)
    End Function

    Public Shared Function getBase64string(ByVal strFnP As String) As String
        Return funcGetChecksum(strFnP)
    End Function

    Public Shared Function GetHumanReadableMemory(ByVal lngBytes As Long, ByVal strFormat As String) As String
        Dim arrUnits As String() = {"B", "KB", "MB", "GB", "TB"}
        Dim dblValue As Double = lngBytes
        Dim intUnit As Integer = 0
        Do While dblValue >= 1024 AndAlso intUnit < arrUnits.Length - 1
            dblValue /= 1024
            intUnit += 1
        Loop
        Return dblValue.ToString(If(strFormat = "", "0.#", strFormat)) & " " & arrUnits(intUnit)
    End Function

    ''' <summary>Base64 UTF-8 text decoded; text that is not Base64 comes back as it is.</summary>
    Public Shared Function GetBase64UTF8StringDecoded(ByVal strX As String) As String
        Try
            Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(strX))
        Catch ex As FormatException
            Return strX
        End Try
    End Function

    Public Shared Function ExtractExceptionMessage(ByVal ex As Exception) As String
        Return If(ex.InnerException Is Nothing, ex.Message, ex.Message & " " & ex.InnerException.Message)
    End Function
End Class
