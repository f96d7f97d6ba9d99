Imports SynoNor

''' <summary>
''' The program starts. The main form is made as My.MyApplication makes it, loads and shows
''' (its device lists: SourcesTests).
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' A later start, with the files shipped beside the program, skips the setup panel and shows the login page; with
    ''' a proxy typed at the first start, the page is asked through it from the saved address.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ALaterStartShowsTheMainPanelWithTheLoginPage(ByVal blnProxy As Boolean)
        Dim arrFiles As String() = {"str91007", "str91234", IO.Path.Combine("str6141", "str78580")}
        Dim queRequests As New Concurrent.ConcurrentQueue(Of String)
        Dim objProxy As Net.Sockets.TcpListener = Nothing
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartMainForm()
            If blnProxy Then objProxy = srv.TypeProxy(frm, queRequests)
            frm.btnStart.PerformClick()
            frm.Close()
            Pump(500)
            frm.Dispose()
            IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "str6141"))
            For Each strFile As String In arrFiles
                IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile), IO.Path.Combine(Application.StartupPath, strFile), True)
            Next
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy()
            Dim intFirstStart As Integer = queRequests.Count
            frm = StartMainForm(True)
            Try
                Assert.False(frm.pnlSetup.Visible)
                Assert.True(frm.pnlMain.Visible)
                If blnProxy Then
                    Assert.Contains("GET http://synonor.test:" & srv.Port & "/str109601/str109608 HTTP/1.1", queRequests.Skip(intFirstStart))
                Else
                    Assert.NotEmpty(frm.WebView21.Controls.Find("Password", True))
                End If
            Finally
                Net.WebRequest.DefaultWebProxy = New Net.WebProxy()
                frm.Close()
                Pump(500)
                frm.Dispose()
                For Each strFile As String In arrFiles
                    IO.File.Delete(IO.Path.Combine(Application.StartupPath, strFile))
                Next
                IO.Directory.Delete(IO.Path.Combine(Application.StartupPath, "str6141"))
                If objProxy IsNot Nothing Then objProxy.Stop()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Ini.txt beside the program, in the form Ini.subParseIni reads: auto sign-in set to false stays off, a
    ''' decimal audio adjustment keeps its point, and the working folder it names is made.
    ''' </summary>
    <Fact>
    Public Sub IniSettingsAreAppliedWithTheirValues()
        Dim strIni As String = IO.Path.Combine(Application.StartupPath, "Ini.txt")
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "synonor-wf-" & Guid.NewGuid().ToString("N"))
        IO.File.WriteAllLines(strIni, {"AUTO_AUTH=false", "AUDIO_SYNC_ADJUSTMENT=1.5", "WORKING_FOLDER=<" & strFolder & "[<"})
        Dim frm As frmMain = StartMainForm()
        Try
            Assert.False(frm.chkAutoLogin.Checked)
            Assert.Equal("1.5", frm.tbAudioSyncAdjustment.Text)
            Assert.True(IO.Directory.Exists(strFolder & "[1"))
        Finally
            frm.Close()
            Pump(500)
            frm.Dispose()
            IO.File.Delete(strIni)
            Ini.AUDIO_SYNC_ADJUSTMENT = ""
            Ini.WORKING_FOLDER = ""
            If IO.Directory.Exists(strFolder & "[1") Then IO.Directory.Delete(strFolder & "[1")
        End Try
    End Sub
End Class
