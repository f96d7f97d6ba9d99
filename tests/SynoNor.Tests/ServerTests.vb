Imports System.IO
Imports System.Net
Imports System.Reflection
Imports SynoNor

''' <summary>
''' Sign-in and sign-out, the publishing queue, settings kept between runs,
''' error reports and the proxy, each through the main form against the server replacement.
''' </summary>
Public Class ServerTests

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

    ''' <summary>
    ''' Signed in, records intCount recordings kept with "Enregistrer la réunion" and opens the tab that
    ''' lists them to publish; each box the program shows, from the start on, is answered Yes by FormRunner's closer.
    ''' </summary>
    Private Shared Function RecordForPublishing(ByVal intCount As Integer) As frmMain
        DialogAnswer = DialogResult.Yes
        Dim frm As frmMain = StartClean()
        ServerRunner.SignIn(frm)
        Prop.BaseMP4Path = Path.Combine(Path.GetTempPath(), "synonor-mp4-" & Guid.NewGuid().ToString("N"))
        FileNames.PublishFolder = Path.Combine(Prop.BaseMP4Path, "Publish")
        Directory.CreateDirectory(Prop.BaseMP4Path)
        If Directory.Exists(FileNames.IncompleteFilesFolder) Then Directory.Delete(FileNames.IncompleteFilesFolder, True)
        frm.txtChannel.Text = "chan"
        frm.chkRecordMeeting.Checked = True
        For intRecording As Integer = 1 To intCount
            frm.txtParamTitle.Text = "p" & intRecording
            Click(frm.btnStartRecording)
            ' ffmpeg takes a moment to write its first bytes on a busy machine.
            For intTry As Integer = 1 To 30
                Pump(500)
                If intTry >= 6 AndAlso Directory.GetFiles(FileNames.IncompleteFilesFolder).Any(Function(f) New FileInfo(f).Length > 0) Then Exit For
            Next
            Click(frm.btnStartRecording)
            ' The queue lists the recording once its processing has ended, later on a busy machine.
            For intTry As Integer = 1 To 60
                Pump(500)
                If intTry >= 2 AndAlso frm.dgvListView.Rows.Count >= intRecording Then Exit For
            Next
        Next
        frm.tabMain.SelectedTab = frm.tp_Publish
        Pump(500)
        Return frm
    End Function

    ''' <summary>A user's click on a cell: the grid takes the focus, the mouse goes down, up and clicks.</summary>
    Private Shared Sub ClickCell(ByVal dgv As DataGridView, ByVal intRow As Integer, ByVal intColumn As Integer)
        dgv.FirstDisplayedScrollingColumnIndex = intColumn
        Dim rct As Drawing.Rectangle = dgv.GetCellDisplayRectangle(intColumn, intRow, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rct.X + rct.Width \ 2, rct.Y + rct.Height \ 2, 0)
        dgv.Focus()
        For Each strEvent As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(strEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dgv, {e})
        Next
        Pump(300)
    End Sub

    ''' <summary>A user's click on Publish (Stop while it runs): the button takes the focus and is clicked.</summary>
    Private Shared Sub ClickPublish(ByVal frm As frmMain)
        frm.btnPublish.Focus()
        frm.btnPublish.PerformClick()
        Pump(500)
    End Sub

    ''' <summary>The finished files the server holds of a row's recording.</summary>
    Private Shared Function Uploaded(ByVal srv As ServerRunner, ByVal frm As frmMain, ByVal intRow As Integer) As String()
        Dim strFolder As String = Path.Combine(srv.DataFolder, "uploads", Prop.EncoderKey, indBasics.getStreamIDFromFileName(RowFile(frm, intRow)))
        Return If(Directory.Exists(strFolder), Directory.GetFiles(strFolder, "0_*"), {})
    End Function

    Private Shared Function RowFile(ByVal frm As frmMain, ByVal intRow As Integer) As String
        Return CStr(frm.dgvListView.Rows(intRow).Cells(frm.colMP4File.Index).Value)
    End Function

    <Fact>
    Public Sub RegistersSignsInOnTheLoginPageAndSignsOut()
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
    Public Sub AnUnknownTokenIsRefusedAndForgotten()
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
    Public Sub PublishesTheTickedRecordingsAndTheDeleteCellRemovesAWaitingOne()
        Using srv As New ServerRunner()
            Dim frm As frmMain = RecordForPublishing(2)
            Try
                Dim dgv As DataGridView = frm.dgvListView
                Assert.Equal(2, dgv.Rows.Count)
                ' Each cell stands in its own column, the Info column holds its text.
                Assert.Equal(dgv.Columns.Count, dgv.Rows(0).Cells.Count)
                Assert.Equal({"str82993", "str83061", "str28479", "str83084"}, {frm.colStatus, frm.colView, frm.colDelete, frm.colInfo}.Select(Function(c) dgv.Rows(0).Cells(c.Index).Value))
                Assert.IsType(Of DataGridViewTextBoxCell)(dgv.Rows(0).Cells(frm.colInfo.Index))
                ' A recording changed after it was made, its length kept, fails its checksum when the tab lists it again.
                Dim strChanged As String = RowFile(frm, 1)
                Dim bytKept As Byte() = File.ReadAllBytes(strChanged)
                Dim bytChanged As Byte() = CType(bytKept.Clone(), Byte())
                bytChanged(bytChanged.Length \ 2) = CByte(bytChanged(bytChanged.Length \ 2) Xor 255)
                For Each bytX As Byte() In {bytChanged, bytKept}
                    File.WriteAllBytes(strChanged, bytX)
                    frm.tabMain.SelectedTab = frm.tp_Details
                    frm.tabMain.SelectedTab = frm.tp_Publish
                    Pump(300)
                    Dim drgrChanged As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(frm.colMP4File.Index).Value) = strChanged)
                    Assert.Equal(If(bytX Is bytChanged, "str83008str82780", "str82993"), drgrChanged.Cells(frm.colStatus.Index).Value)
                Next
                Dim strWaiting As String = RowFile(frm, 1)
                ClickCell(dgv, 1, frm.colSelect.Index)
                ClickPublish(frm)

                Dim drgr As DataGridViewRow = dgv.Rows(0)
                Assert.StartsWith("Termine", CStr(drgr.Cells(frm.colStatus.Index).Value))
                Assert.Equal(dgv.Columns.Count, drgr.Cells.Count)
                Assert.Equal({"Terminé", "Publier", "Publier", "Publier", "Récupérer"}, {frm.colMoveProgress, frm.colMP4, frm.colPVR, frm.colMP4FH, frm.colMove}.Select(Function(c) drgr.Cells(c.Index).Value))
                Assert.IsType(Of DataGridViewLinkCell)(drgr.Cells(frm.colMP4.Index))
                Assert.Equal(File.ReadAllBytes(RowFile(frm, 0)), File.ReadAllBytes(Assert.Single(Uploaded(srv, frm, 0))))
                ' The unticked row is left out.
                Assert.Equal("str82993", dgv.Rows(1).Cells(frm.colStatus.Index).Value)
                Assert.Empty(Uploaded(srv, frm, 1))

                ' The waiting row's delete cell asks, then removes the recording and its row.
                Dim intBoxes As Integer = Dialogs.Count
                ClickCell(dgv, 1, frm.colMP4FH.Index)
                Assert.Equal(intBoxes + 1, Dialogs.Count)
                Assert.False(File.Exists(strWaiting))
                Assert.Equal(1, dgv.Rows.Count)
            Finally
                DialogAnswer = DialogResult.None
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AfterAStopPublishingAgainCompletesAndFinishedRowsEndWithTheirState()
        Using srv As New ServerRunner()
            Dim tmrStop As New Timer With {.Interval = 1}
            Dim frm As frmMain = RecordForPublishing(1)
            ' The server, one request at a time, is held by a request whose body has not come: the upload
            ' waits on its first request (str81426), is stopped there, then the server is let go.
            Dim tcpHold As New Net.Sockets.TcpClient("127.0.0.1", srv.Port)
            Try
                Dim dgv As DataGridView = frm.dgvListView
                Dim bytHold As Byte() = Text.Encoding.ASCII.GetBytes("POST / HTTP/1.0" & vbCrLf & "Host: 127.0.0.1:" & srv.Port & vbCrLf & "Content-Length: 1" & vbCrLf & vbCrLf)
                tcpHold.GetStream().Write(bytHold, 0, bytHold.Length)
                AddHandler tmrStop.Tick, Sub()
                                             If frm.btnPublish.Text = "str62785" AndAlso Prop.CurrentQueueItem IsNot Nothing AndAlso Prop.CurrentQueueItem.GridRow Is dgv.Rows(0) AndAlso Prop.CurrentQueueItem.Status = "str81426" Then frm.btnPublish.PerformClick()
                                             If InStr(CStr(dgv.Rows(0).Cells(frm.colStatus.Index).Value), "arrêtée") > 0 Then tcpHold.Close()
                                         End Sub
                Pump(300)
                tmrStop.Start()
                ClickPublish(frm)
                tmrStop.Stop()
                Assert.EndsWith(" %", CStr(dgv.Rows(0).Cells(frm.colMoveProgress.Index).Value))
                Assert.Contains("arrêtée", CStr(dgv.Rows(0).Cells(frm.colStatus.Index).Value))

                ClickPublish(frm)
                Assert.StartsWith("Termine", CStr(dgv.Rows(0).Cells(frm.colStatus.Index).Value))
                Assert.Equal(File.ReadAllBytes(RowFile(frm, 0)), File.ReadAllBytes(Assert.Single(Uploaded(srv, frm, 0))))
                ' Publishing with the finished row still listed: it ends with its item's state (its data
                ' is set aside), never Nothing, which the summary read into an error box.
                ClickPublish(frm)
                Assert.Equal({"str81216", "0 %"}, {frm.colStatus, frm.colMoveProgress}.Select(Function(c) dgv.Rows(0).Cells(c.Index).Value))
            Finally
                tcpHold.Close()
                tmrStop.Dispose()
                DialogAnswer = DialogResult.None
                Finish(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ChangedControlsAndMenuChecksComeBackAfterARestart()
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
    Public Sub ErrorsLoggedDuringARecordingReachTheServerAtItsStopWhenReportsAreOn(ByVal blnSend As Boolean)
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
    Public Sub AManualProxyAppliesToWebRequestsButNotToLocalOnes()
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
    Public Sub AProxyTypedOnTheSetupPanelCarriesTheLoginPageAtStart()
        Dim queRequests As New Concurrent.ConcurrentQueue(Of String)
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartMainForm()
            Dim objProxy As Sockets.TcpListener = srv.TypeProxy(frm, queRequests)
            Try
                frm.btnStart.PerformClick()
                Assert.Equal("GET http://synonor.test:" & srv.Port & "/str109601/str109608 HTTP/1.1", queRequests.FirstOrDefault())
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
    Public Sub CheckProxyConnectionReachesTheHostAndPort(ByVal strCase As String, ByVal blnExpected As Boolean)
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
