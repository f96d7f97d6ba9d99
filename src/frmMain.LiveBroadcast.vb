Option Compare Text

Imports App.Instances

Partial Public Class frmMain
    Inherits Form

#Region "Live broadcast"

    ''' <summary>Stamps the time of the live-broadcast registration that follows.</summary>
    Private Sub subVRRegister()
        globActiveRecording.LiveBroadcastLastRegisteredAt = DateTime.UtcNow
    End Sub

    ''' <summary>Registers, or refreshes, the recording's live broadcast with the server; the server's answer.</summary>
    Friend Shared Function qaVR_Register(ByVal frm As frmMain, Optional ByVal strServerUrl As String = "") As String
        Try
            Dim strHost As String = "", strStream As String = ""
            frm.GetPublishUrls(0, strHost, strStream)
            Using wcX As New Net.WebClient()
                wcX.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                Return wcX.UploadString(If(strServerUrl = "", frm.GetServerUrl(), strServerUrl) & "LiveBroadcast.aspx", "EncoderKey=" & Uri.EscapeDataString(Prop.EncoderKey) & "&UID=" & Uri.EscapeDataString(frm.globActiveRecording.BroadcastUID) & "&Url=" & Uri.EscapeDataString(frm.funcGetRTMPLiveBroadcastURL_External() & strStream))
            End Using
        Catch ex As Exception
            subLogErr(ex, "")
            Return ex.Message
        End Try
    End Function

    ''' <summary>True when the server holds the recording's live broadcast as running.</summary>
    Private Function CheckVRConnection(ByVal blnShowError As Boolean) As Boolean
        Dim strAnswer As String
        Try
            Using wcX As New Net.WebClient()
                strAnswer = wcX.DownloadString(GetServerUrl() & "LiveBroadcast.aspx?EncoderKey=" & Uri.EscapeDataString(Prop.EncoderKey) & "&UID=" & Uri.EscapeDataString(globActiveRecording.BroadcastUID))
            End Using
        Catch ex As Exception
            strAnswer = ex.Message
        End Try
        If strAnswer = StringResolver.drc(24186) Then Return True
        subLog("Live broadcast check: " & strAnswer)
        If blnShowError Then ShowMessageBox(strAnswer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
        Return False
    End Function

#End Region

End Class
