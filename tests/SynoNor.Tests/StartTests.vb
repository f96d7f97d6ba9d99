Imports SynoNor

''' <summary>
''' Job 1: the program starts. The main form is made as My.MyApplication makes it, loads and shows
''' (its device lists: SourcesTests).
''' </summary>
Public Class StartTests

    ''' <summary>A later start, with the files shipped beside the program, skips the setup panel and shows the login page.</summary>
    <Fact>
    Public Sub ALaterStartShowsTheMainPanelWithTheLoginPage()
        Dim arrFiles As String() = {"str91007", "str91234", IO.Path.Combine("str6141", "str78580")}
        Using srv As New ServerRunner()
            Dim frm As frmMain = StartMainForm()
            frm.btnStart.PerformClick()
            frm.Close()
            Pump(500)
            frm.Dispose()
            IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "str6141"))
            For Each strFile As String In arrFiles
                IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile), IO.Path.Combine(Application.StartupPath, strFile), True)
            Next
            frm = StartMainForm()
            Try
                Assert.False(frm.pnlSetup.Visible)
                Assert.True(frm.pnlMain.Visible)
                Assert.NotEmpty(frm.WebView21.Controls.Find("Password", True))
            Finally
                frm.Close()
                Pump(500)
                frm.Dispose()
                For Each strFile As String In arrFiles
                    IO.File.Delete(IO.Path.Combine(Application.StartupPath, strFile))
                Next
                IO.Directory.Delete(IO.Path.Combine(Application.StartupPath, "str6141"))
            End Try
        End Using
    End Sub
End Class
