''' <summary>
''' Runs the web server replacement (stubs/server) on a free loopback port, with its own data folder and
''' one account, and points the program at it through Ini.txt's SERVER_URL beside the program.
''' </summary>
Friend Class ServerRunner
    Implements IDisposable

    Friend Const User As String = "demo"
    Friend Const Password As String = "secret"
    Friend ReadOnly Port As Integer
    Friend ReadOnly DataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "synonor-server-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly objProcess As Process
    Private Shared ReadOnly IniFile As String = IO.Path.Combine(Application.StartupPath, "Ini.txt")

    Friend Sub New()
        Dim objProbe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objProbe.Start()
        Port = CType(objProbe.LocalEndpoint, Net.IPEndPoint).Port
        objProbe.Stop()
        Dim strDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(strDir, "stubs", "server", "Server.vbproj"))
            strDir = IO.Path.GetDirectoryName(strDir.TrimEnd("/"c))
        Loop
        Dim strExe As String = IO.Path.Combine(strDir, "stubs", "server", "bin", "Debug", "net48", "SynoNorServer.exe")
        objProcess = Process.Start(New ProcessStartInfo("mono", """" & strExe & """ " & Port & " """ & DataFolder & """ " & User & ":" & Password & ":Demo") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        objProcess.StandardOutput.ReadLine()
        ' The start reads the address from Ini.txt (Ini.subParseIni): the protocol key, then host, port and path.
        IO.File.WriteAllText(IniFile, "SERVER_URL=str92862127.0.0.1:" & Port & "/str109601/" & vbCrLf)
    End Sub

    Friend ReadOnly Property Url As String
        Get
            Return "http://127.0.0.1:" & Port & "/str109601/"
        End Get
    End Property

    ''' <summary>A first start of the program: no encoder key kept.</summary>
    Friend Shared Sub ForgetEncoder()
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, "Encoder.txt"))
        SynoNor.Prop.EncoderKey = ""
    End Sub

    ''' <summary>Signs the account in on the login page the program shows.</summary>
    Friend Shared Sub SignIn(ByVal frm As SynoNor.frmMain)
        Dim txtUser As Control = frm.WebView21.Controls.Find("User", True)(0)
        txtUser.Text = User
        frm.WebView21.Controls.Find("Password", True)(0).Text = Password
        txtUser.Parent.Controls.OfType(Of Button)().First(Function(b) b.Text = "Sign in").PerformClick()
        Pump(1500)
    End Sub

    ''' <summary>
    ''' Types on the setup panel this server's address as a name (Mono never sends a loopback address through a
    ''' proxy) and a proxy on this machine with a user and password; the proxy answers each request 204 and keeps
    ''' its first line in queRequests. The caller stops the proxy returned.
    ''' </summary>
    Friend Function TypeProxy(ByVal frm As SynoNor.frmMain, ByVal queRequests As Concurrent.ConcurrentQueue(Of String)) As Net.Sockets.TcpListener
        Dim objProxy As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objProxy.Start()
        Dim thrProxy As New Threading.Thread(Sub()
                                                 Try
                                                     Do
                                                         Using objClient As Net.Sockets.TcpClient = objProxy.AcceptTcpClient()
                                                             queRequests.Enqueue(New IO.StreamReader(objClient.GetStream()).ReadLine())
                                                             Dim bytAnswer As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 204 No Content" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                             objClient.GetStream().Write(bytAnswer, 0, bytAnswer.Length)
                                                         End Using
                                                     Loop
                                                 Catch ex As Exception
                                                 End Try
                                             End Sub) With {.IsBackground = True}
        thrProxy.Start()
        frm.txtServerAddress.Text = "synonor.test:" & Port & "/str109601/"
        frm.chkUseProxy.Checked = True
        frm.txtProxyHost.Text = "http://127.0.0.1"
        frm.txtProxyPort.Text = CStr(CType(objProxy.LocalEndpoint, Net.IPEndPoint).Port)
        frm.txtProxyUser.Text = "user"
        frm.txtProxyPassword.Text = "pw"
        Return objProxy
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not objProcess.HasExited Then objProcess.Kill()
        objProcess.WaitForExit()
        IO.File.Delete(IniFile)
    End Sub
End Class
