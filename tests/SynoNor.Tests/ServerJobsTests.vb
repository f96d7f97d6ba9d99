Imports System.IO
Imports System.Net
Imports System.Reflection
Imports SynoNor

''' <summary>
''' Jobs 2, 10, 12, 13 and 14: sign-in and sign-out, the publishing queue, settings kept between runs,
''' error reports and the proxy, each through the main form against the server replacement.
''' </summary>
Public Class ServerJobsTests

    ''' <summary>A first start: no encoder key, no saved interface.</summary>
    Private Shared Function StartClean() As frmMain
        ServerRunner.ForgetEncoder()
        Dim frm As frmMain = StartMainForm()
        frm.btnStart.PerformClick()
        Pump(1000)
        Return frm
    End Function

    Private Shared Sub Finish(ByVal frm As frmMain)
        frm.Close()
        Pump(500)
        frm.Dispose()
        If Prop.BaseMP4Path.Contains("synonor-mp4-") Then
            Directory.Delete(Prop.BaseMP4Path, True)
            Prop.BaseMP4Path = ""
            FileNames.PublishFolder = Path.Combine(Application.StartupPath, "Publish")
        End If
        SynoNor.My.MySettings.Default.LastInterface = ""
        SynoNor.My.MySettings.Default.Save()
    End Sub

    ''' <summary>Puts a finished recording of intBytes bytes in the queue as RunEncodeJob does (egv).</summary>
    Private Shared Function QueueRecording(ByVal frm As frmMain, ByVal intBytes As Integer) As Byte()
        Prop.BaseMP4Path = Path.Combine(Path.GetTempPath(), "synonor-mp4-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Prop.BaseMP4Path)
        FileNames.PublishFolder = Path.Combine(Prop.BaseMP4Path, "Publish")
        Dim objRecording As New clsActiveRecording()
        GetType(frmMain).GetField("globActiveRecording", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, objRecording)
        Dim bytData(intBytes - 1) As Byte
        Call New Random(7).NextBytes(bytData)
        File.WriteAllBytes(objRecording.FnP_PostFlatten(0), bytData)
        Assert.True(CBool(CallPrivate(frm, "egv", True)))
        CallPrivate(frm, "OnGridKeyDown", frm.dgvEncodingQueue, New KeyEventArgs(Keys.F5))
        Return bytData
    End Function

    <Fact>
    Public Sub Job2_RegistersSignsInOnTheLoginPageAndSignsOut()
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            Try
                Assert.Matches("^[0-9a-f]{32}$", Prop.EncoderKey)
                Assert.True(File.Exists(Path.Combine(srv.DataFolder, "encoders", Prop.EncoderKey & ".txt")))
                ServerRunner.SignIn(frm)
                Assert.Equal("Tableau de bord de Demo", frm.lblSectionStatus.Text)
                Assert.Single(Directory.GetFiles(Path.Combine(srv.DataFolder, "tokens")))

                frm.mi_Logout.PerformClick()
                Pump(1500)
                Assert.True(frm.pnlLogin.Visible)
                Assert.NotEmpty(frm.WebView21.Controls.Find("Password", True))
                Assert.Empty(Directory.GetFiles(Path.Combine(srv.DataFolder, "tokens")))
            Finally
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job2_AnUnknownTokenIsRefusedAndForgotten()
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            Try
                Assert.False(frm.TryAutoAuthenticate("0123456789abcdef0123456789abcdef"))
                Assert.False(Prop.UserCanAutoAuth)
                Assert.Equal("", File.ReadAllLines(Path.Combine(Application.StartupPath, "Encoder.txt"))(1))
            Finally
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job10_PublishUploadsTheQueuedRecordingInChunks()
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            Try
                Dim bytData As Byte() = QueueRecording(frm, 300000)
                Assert.Equal(1, frm.dgvEncodingQueue.Rows.Count)
                frm.btnPublish.PerformClick()
                Pump(500)
                Dim drgr As DataGridViewRow = frm.dgvEncodingQueue.Rows(0)
                Assert.StartsWith("Termine", CStr(drgr.Cells(frm.colStatus.Index).Value))
                Assert.IsType(Of DataGridViewLinkCell)(drgr.Cells(frm.colMP4.Index))
                Dim strStream As String = CStr(drgr.Cells(frm.colID.Index).Value)
                Dim arrFiles As String() = Directory.GetFiles(Path.Combine(srv.DataFolder, "uploads", Prop.EncoderKey, strStream))
                Assert.Equal(bytData, File.ReadAllBytes(Assert.Single(arrFiles)))
                Assert.Equal("str48895", frm.btnPublish.Text)
            Finally
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job10_StopEndsTheUploadAndLeavesNoFinishedFile()
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            Dim tmrStop As New Timer With {.Interval = 5}
            Try
                QueueRecording(frm, 3000000)
                AddHandler tmrStop.Tick, Sub()
                                             If Prop.CurrentQueueItem IsNot Nothing AndAlso Prop.CurrentQueueItem.UploadProgress > 0 Then
                                                 tmrStop.Stop()
                                                 frm.btnPublish.PerformClick()
                                             End If
                                         End Sub
                tmrStop.Start()
                frm.btnPublish.PerformClick()
                Pump(500)
                Assert.Contains("arrêtée", CStr(frm.dgvEncodingQueue.Rows(0).Cells(frm.colStatus.Index).Value))
                Assert.EndsWith(" %", CStr(frm.dgvEncodingQueue.Rows(0).Cells(frm.colMoveProgress.Index).Value))
                Assert.Empty(Directory.GetFiles(Path.Combine(srv.DataFolder, "uploads"), "0_*", SearchOption.AllDirectories))
            Finally
                tmrStop.Dispose()
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job12_ChangedControlsAndMenuChecksComeBackAfterARestart()
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            frm.txtChannel.Text = "canal-7"
            frm.chkUseSystemProxy.Checked = True
            frm.mnuSyncReliveList.Checked = True
            frm.mi_DualEncodeMode.Checked = True
            frm.mi_PictureInPicture.Checked = True
            frm.mi_EnableDiskSpaceChecking.Checked = True
            frm.Close()
            Pump(500)
            frm.Dispose()
            frm = StartMainForm(True)
            Try
                Assert.Equal("canal-7", frm.txtChannel.Text)
                Assert.True(frm.chkUseSystemProxy.Checked)
                Assert.True(frm.mnuSyncReliveList.Checked)
                Assert.True(frm.mi_DualEncodeMode.Checked AndAlso frm.mi_PictureInPicture.Checked AndAlso frm.mi_EnableDiskSpaceChecking.Checked)
                Assert.False(frm.mnuAutoStart.Checked)
                Assert.Equal(srv.Url, CallPrivate(frm, "GetServerUrl"))
            Finally
                Finish(frm)
            End Try
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Job13_ErrorsLoggedDuringARecordingReachTheServerAtItsStopWhenReportsAreOn(ByVal blnSend As Boolean)
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            Try
                frm.mnuSendErrorReports.Checked = blnSend
                frm.txtChannel.Text = "chan"
                frm.txtParamTitle.Text = "t13"
                Click(frm.btnStartRecording)
                Pump(3000)
                ' Another audio quality: its details can't be read (a hidden key) and the program logs the failure.
                frm.cboAudioQuality.SelectedIndex = frm.cboAudioQuality.Items.Count - 1
                Dim intErrors As Integer = Prop.lstErrors.Count
                Click(frm.btnStartRecording)
                Dim dtEnd As Date = Date.Now.AddSeconds(15)
                Do While Prop.lstErrors.Count > 0 AndAlso Date.Now < dtEnd
                    Pump(100)
                Loop
                Assert.Empty(Prop.lstErrors)
                Dim strReports As String = Path.Combine(srv.DataFolder, "reports")
                Dim arrReports As String() = If(Directory.Exists(strReports), Directory.GetFiles(strReports), New String() {})
                Assert.Equal(blnSend, arrReports.Any(Function(f) Text.RegularExpressions.Regex.IsMatch(File.ReadAllText(f), "&Error" & intErrors & "=System.IndexOutOfRangeException[^;]*ShowSelectedItemInfo")))
            Finally
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job14_AManualProxyAppliesToWebRequestsButNotToLocalOnes()
        Using frm As New frmMain()
            frm.chkUseProxy.Checked = True
            frm.txtProxyHost.Text = "http://proxy.example"
            frm.txtProxyPort.Text = "3128"
            frm.txtProxyPassword.Text = "pw"
            CallPrivate(frm, "ApplyProxySettings")
            Assert.Equal(New Uri("http://proxy.example:3128/"), WebRequest.DefaultWebProxy.GetProxy(New Uri("http://media.example/x")))
            Assert.True(WebRequest.DefaultWebProxy.IsBypassed(New Uri("http://localhost:8123/")))
            frm.chkUseProxy.Checked = False
            CallPrivate(frm, "ApplyProxySettings")
            Assert.True(WebRequest.DefaultWebProxy.IsBypassed(New Uri("http://media.example/x")))
        End Using
    End Sub

    <Fact>
    Public Sub Job14_AProxyTypedOnTheSetupPanelCarriesTheLoginPageAtStart()
        Dim objProxy As New Sockets.TcpListener(IPAddress.Loopback, 0)
        objProxy.Start()
        Dim strRequest As String = ""
        Dim thrProxy As New Threading.Thread(Sub()
                                                 Try
                                                     Using objClient As Sockets.TcpClient = objProxy.AcceptTcpClient()
                                                         strRequest = New StreamReader(objClient.GetStream()).ReadLine()
                                                         Dim bytAnswer As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 204 No Content" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                         objClient.GetStream().Write(bytAnswer, 0, bytAnswer.Length)
                                                     End Using
                                                 Catch ex As Sockets.SocketException
                                                 End Try
                                             End Sub) With {.IsBackground = True}
        thrProxy.Start()
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartMainForm()
            Try
                ' Mono never sends a loopback address through a proxy: the address is a name.
                frm.txtServerAddress.Text = "synonor.test:" & srv.Port & "/str109601/"
                frm.chkUseProxy.Checked = True
                frm.txtProxyHost.Text = "http://127.0.0.1"
                frm.txtProxyPort.Text = CStr(CType(objProxy.LocalEndpoint, IPEndPoint).Port)
                frm.txtProxyPassword.Text = "pw"
                frm.btnStart.PerformClick()
                Assert.Equal("GET http://synonor.test:" & srv.Port & "/str109601/str109608 HTTP/1.1", strRequest)
            Finally
                WebRequest.DefaultWebProxy = New WebProxy()
                Finish(frm)
                objProxy.Stop()
            End Try
        End Using
    End Sub

    ''' <summary>A live broadcast's start checks the site's broadcast host (the sign-in's answer); the port it tried is logged when it fails.</summary>
    <Theory>
    <InlineData("open", True)>
    <InlineData("closed", False)>
    <InlineData("none", False)>
    Public Sub Job14_CheckProxyConnectionReachesTheHostAndPort(ByVal strCase As String, ByVal blnExpected As Boolean)
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartClean()
            Dim strLog As String = Path.Combine(Utils.funcLogFileFnP2(), "Logs", Date.Now.ToString("yyyy-MM-dd") & "_LogFile.txt")
            Try
                ServerRunner.SignIn(frm)
                If strCase = "closed" Then srv.Dispose()
                ' The internal server, whose address nothing gives: no host to try.
                frm.chkUseInternalServer.Checked = (strCase = "none")
                frm.txtChannel.Text = "chan"
                frm.txtParamTitle.Text = "t14"
                frm.chkLiveBroadcast.Checked = True
                Dim intLines As Integer = If(File.Exists(strLog), File.ReadAllLines(strLog).Length, 0)
                Click(frm.btnStartRecording)
                Pump(3000)
                Assert.Equal(blnExpected, frm.btnStartRecording.Text <> "str26400")
                Dim strLogged As String = String.Join(vbLf, File.ReadAllLines(strLog).Skip(intLines))
                Assert.Equal(Not blnExpected, strLogged.Contains("str64422" & If(strCase = "none", "8080", CStr(srv.Port)) & "str64109"))
                If blnExpected Then Click(frm.btnStartRecording)
            Finally
                Prop.RTMPServerHostname = ""
                Finish(frm)
            End Try
        End Using
    End Sub
End Class
