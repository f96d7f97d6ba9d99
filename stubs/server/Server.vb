' Stands in for the organisation's web server that SynoNor talks to: encoder registration, sign-in and the
' login page, chunked upload, error reports, live-broadcast registration and the update check. It answers at
' the program's own paths (its "str" keys) and keeps what it is sent in its data folder.
' Run: mono SynoNorServer.exe <port> [data folder] [account file or user:password[:full name]]
Imports System.Collections.Specialized
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web

Module Server

    ' Answers the program compares with: success, upload finished, and the marker inside an error text.
    Private Const ANSWER_OK As String = "str24186"
    Private Const ANSWER_DONE As String = "Termine"
    Private Const ERROR_MARK As String = "str80508"
    ' Keys of the upload chunk URL (encoder key, stream id, size, time, file name, quality, end, last chunk).
    Private ReadOnly arrUploadKeys As String() = {"str60051", "str81735", "str81742", "str81749", "str81756", "str81773", "str81782", "str81818"}
    ' Keys of the live-broadcast end report (encoder key, name, flag, source, dual encode).
    Private ReadOnly arrReportKeys As String() = {"str60051", "str60092", "str60139", "str60148", "str60159"}
    Private Const LOGIN_PAGE As String = "str109608"
    Private Const LOGIN_CANCEL As String = "str109733"
    Private Const SIGNOUT_MARK As String = "str109803"

    Private strDataFolder As String
    Private strAccountUser As String = ""
    Private strAccountPassword As String = ""
    Private strAccountFullName As String = ""
    Private strSendFile As String = ""

    Sub Main(ByVal args As String())
        If args.Length = 0 OrElse Not IsNumeric(args(0)) Then
            Console.WriteLine("Usage: SynoNorServer.exe <port> [data folder] [account file or user:password[:full name]]")
            Environment.Exit(1)
        End If
        Dim strHere As String = AppDomain.CurrentDomain.BaseDirectory
        strDataFolder = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(strHere, "data")))
        Directory.CreateDirectory(strDataFolder)
        Dim strAccount As String = If(args.Length > 2, args(2), Path.Combine(strHere, "account.txt"))
        If File.Exists(strAccount) Then
            strAccount = File.ReadAllText(strAccount).Trim()
        ElseIf args.Length < 3 Then
            strAccount = ""
        End If
        Dim arrAccount As String() = strAccount.Split(":"c)
        If arrAccount.Length > 1 AndAlso arrAccount(0) <> "" Then
            strAccountUser = arrAccount(0)
            strAccountPassword = arrAccount(1)
            strAccountFullName = If(arrAccount.Length > 2, arrAccount(2), arrAccount(0))
        Else
            Console.WriteLine("No account given: every sign-in is refused.")
        End If

        Dim objListener As New HttpListener()
        objListener.Prefixes.Add("http://127.0.0.1:" & CInt(args(0)) & "/")
        objListener.Start()
        Console.WriteLine("SynoNor server on http://127.0.0.1:" & CInt(args(0)) & "/, data in " & strDataFolder)
        Do
            subHandleRequest(objListener.GetContext())
        Loop
    End Sub

    Private Sub subHandleRequest(ByVal objContext As HttpListenerContext)
        Dim objRequest As HttpListenerRequest = objContext.Request
        Dim intStatus As Integer = 200
        Dim strAnswer As String
        strSendFile = ""
        Try
            Dim intQuery As Integer = objRequest.RawUrl.IndexOf("?"c)
            Dim strPath As String = Uri.UnescapeDataString(If(intQuery < 0, objRequest.RawUrl, objRequest.RawUrl.Substring(0, intQuery)))
            Dim colParams As NameValueCollection = HttpUtility.ParseQueryString(If(intQuery < 0, "", objRequest.RawUrl.Substring(intQuery + 1)))
            Dim bytBody As Byte()
            Using objBody As New MemoryStream()
                ' A body that stops coming (an upload stopped in the middle of a chunk) frees the server after 30 s.
                If Not objRequest.InputStream.CopyToAsync(objBody).Wait(30000) Then Throw New TimeoutException("The request's body did not come.")
                bytBody = objBody.ToArray()
            End Using
            If LCase(objRequest.ContentType & "").StartsWith("application/x-www-form-urlencoded") Then
                colParams.Add(HttpUtility.ParseQueryString(Encoding.UTF8.GetString(bytBody)))
            End If
            Dim strMethod As String = objRequest.HttpMethod

            If strPath.Contains(arrUploadKeys(0)) AndAlso strPath.Contains(arrUploadKeys(1)) Then
                strAnswer = funcUploadChunk(strPath, bytBody)
            ElseIf strPath.Contains(arrReportKeys(0)) AndAlso strPath.Contains(arrReportKeys(1)) Then
                strAnswer = funcEndBroadcast(strPath)
            ElseIf strPath.Contains(LOGIN_PAGE) Then
                strAnswer = funcLoginPage(strMethod, strPath, colParams)
            ElseIf funcIsPage(strPath, "Register.aspx") Then
                strAnswer = funcRegister(colParams)
            ElseIf funcIsPage(strPath, "Login.aspx") Then
                strAnswer = funcLogin(colParams, objRequest.Url.Authority)
            ElseIf funcIsPage(strPath, "Logout.aspx") Then
                strAnswer = funcLogout(strMethod, colParams)
            ElseIf funcIsPage(strPath, "LastUpload.aspx") Then
                strAnswer = funcLastUpload(colParams)
            ElseIf funcIsPage(strPath, "LiveBroadcast.aspx") Then
                strAnswer = funcLiveBroadcast(strMethod, colParams)
            ElseIf funcIsPage(strPath, "EncoderQueue.aspx") Then
                strAnswer = funcEncoderQueue(colParams)
            ElseIf funcIsPage(strPath, "Player.aspx") Then
                strAnswer = funcPlayer(colParams)
            ElseIf funcIsPage(strPath, "Update.aspx") Then
                Dim strBase As String = objRequest.Url.GetLeftPart(UriPartial.Path)
                strAnswer = funcUpdate(colParams, strBase.Substring(0, strBase.LastIndexOf("/"c) + 1))
            ElseIf colParams("Report") IsNot Nothing Then
                strAnswer = funcErrorReport(bytBody)
            Else
                strAnswer = "Not found"
            End If
            If strAnswer = "Not found" Then intStatus = 404
        Catch ex As Exception
            intStatus = 500
            strAnswer = funcRefuse(ex.Message)
        End Try

        Try
            Dim objResponse As HttpListenerResponse = objContext.Response
            Dim bytAnswer As Byte() = Encoding.UTF8.GetBytes(strAnswer)
            objResponse.ContentType = If(strAnswer.StartsWith("<!DOCTYPE"), "text/html; charset=utf-8", "text/plain; charset=utf-8")
            If strSendFile <> "" Then
                bytAnswer = File.ReadAllBytes(strSendFile)
                objResponse.ContentType = If(strSendFile.ToLower.EndsWith(".mp4"), "video/mp4", "application/octet-stream")
            End If
            objResponse.StatusCode = intStatus
            objResponse.ContentLength64 = bytAnswer.Length
            objResponse.OutputStream.Write(bytAnswer, 0, bytAnswer.Length)
            objResponse.Close()
        Catch ex As Exception
            Console.WriteLine("Answer not sent: " & ex.Message)
        End Try
        Console.WriteLine(Date.Now.ToString("HH:mm:ss") & " " & objRequest.HttpMethod & " " & objRequest.RawUrl & " -> " & intStatus & " " & Left(If(strSendFile <> "", strSendFile, strAnswer.Replace(vbCrLf, " | ")), 80))
    End Sub

    ' Upload: each chunk is appended to the stream's part file; the last chunk must bring it to the size sent.
    Private Function funcUploadChunk(ByVal strPath As String, ByVal bytBody As Byte()) As String
        Dim strKey As String = funcPart(strPath, arrUploadKeys, 0)
        If Not funcKnownEncoder(strKey) Then Return funcRefuse("unknown encoder key")
        Dim strStream As String = funcSafeName(funcPart(strPath, arrUploadKeys, 1))
        Dim strQuality As String = funcSafeName(funcPart(strPath, arrUploadKeys, 5))
        Dim lngSize As Long
        If strStream = "" OrElse strQuality = "" OrElse Not Long.TryParse(funcPart(strPath, arrUploadKeys, 2), lngSize) OrElse lngSize <= 0 Then
            Return funcRefuse("incomplete upload request")
        End If
        If bytBody.Length = 0 Then Return funcRefuse("empty chunk")
        Dim strFolder As String = Path.Combine(strDataFolder, "uploads", strKey, strStream)
        Directory.CreateDirectory(strFolder)
        Dim strPart As String = Path.Combine(strFolder, strQuality & ".part")
        Using objPart As New FileStream(strPart, FileMode.Append)
            objPart.Write(bytBody, 0, bytBody.Length)
        End Using
        Dim lngHeld As Long = New FileInfo(strPart).Length
        Dim boolLast As Boolean = strPath.Contains(arrUploadKeys(7))
        If lngHeld > lngSize OrElse (boolLast AndAlso lngHeld <> lngSize) Then
            File.Delete(strPart)
            Return funcRefuse("wrong size: " & lngHeld & " bytes received, " & lngSize & " announced")
        End If
        If Not boolLast Then Return ANSWER_OK
        Dim strFinal As String = Path.Combine(strFolder, strQuality & "_" & funcFileName(funcPart(strPath, arrUploadKeys, 4), strStream))
        If File.Exists(strFinal) Then File.Delete(strFinal)
        File.Move(strPart, strFinal)
        Return ANSWER_DONE
    End Function

    ' Before an upload: the encoder's unfinished parts are dropped, so the next chunks start a new file.
    Private Function funcLastUpload(ByVal colParams As NameValueCollection) As String
        If Not funcKnownEncoder(colParams("EncoderKey")) Then Return funcRefuse("unknown encoder key")
        Dim strFolder As String = Path.Combine(strDataFolder, "uploads", colParams("EncoderKey"))
        If Directory.Exists(strFolder) Then
            For Each strPart As String In Directory.GetFiles(strFolder, "*.part", SearchOption.AllDirectories)
                File.Delete(strPart)
            Next
        End If
        Return ANSWER_OK
    End Function

    ' Deletes an uploaded stream (PkID is its stream id) of this encoder.
    Private Function funcEncoderQueue(ByVal colParams As NameValueCollection) As String
        If Not funcKnownEncoder(colParams("EncoderKey")) Then Return funcRefuse("unknown encoder key")
        If colParams("Delete") <> "1" Then Return funcRefuse("unsupported request")
        Dim strID As String = funcSafeName(colParams("PkID"))
        Dim strFolder As String = Path.Combine(strDataFolder, "uploads", colParams("EncoderKey"), strID)
        If strID = "" OrElse Not Directory.Exists(strFolder) Then Return funcRefuse("unknown clip " & strID)
        Directory.Delete(strFolder, True)
        Return ANSWER_OK
    End Function

    ' Sends the first finished file of the uploaded stream whose id is given.
    Private Function funcPlayer(ByVal colParams As NameValueCollection) As String
        Dim strID As String = funcSafeName(colParams("ID"))
        Dim strUploads As String = Path.Combine(strDataFolder, "uploads")
        If strID = "" OrElse Not Directory.Exists(strUploads) Then Return "Not found"
        For Each strEncoder As String In Directory.GetDirectories(strUploads)
            If Directory.Exists(Path.Combine(strEncoder, strID)) Then
                strSendFile = Directory.GetFiles(Path.Combine(strEncoder, strID)).Where(Function(f) Not f.EndsWith(".part")).OrderBy(Function(f) f).FirstOrDefault()
                If strSendFile IsNot Nothing Then Return ""
                strSendFile = ""
            End If
        Next
        Return "Not found"
    End Function

    Private Function funcRegister(ByVal colParams As NameValueCollection) As String
        If String.IsNullOrEmpty(colParams("Machine")) Then Return funcRefuse("no machine name")
        Dim strKey As String = Guid.NewGuid().ToString("N")
        Directory.CreateDirectory(Path.Combine(strDataFolder, "encoders"))
        File.WriteAllText(Path.Combine(strDataFolder, "encoders", strKey & ".txt"), "Machine=" & colParams("Machine") & vbCrLf & "Registered=" & Date.UtcNow.ToString("u") & vbCrLf)
        Return strKey
    End Function

    ' Sign-in of the program: by user and password, or by a token from an earlier sign-in.
    ' The answer ends with the site's live-broadcast (RTMP) host: this server's own address, which takes the broadcasts.
    Private Function funcLogin(ByVal colParams As NameValueCollection, ByVal strHost As String) As String
        If Not funcKnownEncoder(colParams("EncoderKey")) Then Return funcRefuse("unknown encoder key")
        Dim strToken As String = colParams("Token")
        If String.IsNullOrEmpty(strToken) Then
            strToken = funcSignIn(colParams("User"), colParams("Password"))
        ElseIf Not funcKnownToken(strToken) Then
            strToken = ""
        End If
        If strToken = "" Then Return funcRefuse("sign-in refused")
        Return String.Join(vbCrLf, ANSWER_OK, strAccountUser, strAccountFullName, strToken, strHost)
    End Function

    ' The program (POST) or the browser control (GET) ends a token; the page tells the program it signed out.
    Private Function funcLogout(ByVal strMethod As String, ByVal colParams As NameValueCollection) As String
        If strMethod = "POST" AndAlso Not funcKnownEncoder(colParams("EncoderKey")) Then Return funcRefuse("unknown encoder key")
        Dim boolKnown As Boolean = funcKnownToken(colParams("Token"))
        If boolKnown Then File.Delete(Path.Combine(strDataFolder, "tokens", colParams("Token") & ".txt"))
        If strMethod <> "POST" Then Return funcPage("Signed out", "<p>Signed out.</p>", SIGNOUT_MARK)
        Return If(boolKnown, ANSWER_OK, funcRefuse("unknown token"))
    End Function

    ' The login page of the browser control; a sign-in posts the token to the program as a web message.
    Private Function funcLoginPage(ByVal strMethod As String, ByVal strPath As String, ByVal colParams As NameValueCollection) As String
        Dim strNote As String = ""
        If strMethod = "POST" Then
            If colParams("Cancel") IsNot Nothing Then Return funcPage("Sign in", "<p>Cancelled.</p>", "Cancel")
            Dim strToken As String = funcSignIn(colParams("User"), colParams("Password"))
            If strToken <> "" Then
                Return funcPage("Signed in", "<p>Signed in as " & HttpUtility.HtmlEncode(strAccountFullName) & ". <a href=""Logout.aspx?Token=" & strToken & """>Sign out</a></p>", "Token=" & strToken)
            End If
            strNote = "<p>Sign-in refused.</p>"
        End If
        Return funcPage("Sign in", strNote & "<form method=""post"">User <input name=""User""> Password <input name=""Password"" type=""password""> <input type=""submit"" value=""Sign in"">" &
                        If(strPath.Contains(LOGIN_CANCEL), " <input type=""submit"" name=""Cancel"" value=""Cancel"">", "") & "</form>", "")
    End Function

    ' Live broadcast: POST registers (or refreshes) a broadcast, GET checks that it is registered and open.
    Private Function funcLiveBroadcast(ByVal strMethod As String, ByVal colParams As NameValueCollection) As String
        If Not funcKnownEncoder(colParams("EncoderKey")) Then Return funcRefuse("unknown encoder key")
        Dim strUID As String = funcSafeName(colParams("UID"))
        If strUID = "" Then Return funcRefuse("no broadcast UID")
        Dim strLive As String = Path.Combine(strDataFolder, "broadcasts", colParams("EncoderKey"), strUID & ".live")
        If strMethod = "POST" Then
            Directory.CreateDirectory(Path.GetDirectoryName(strLive))
            File.AppendAllText(strLive, "Registered " & Date.UtcNow.ToString("u") & " Url=" & colParams("Url") & vbCrLf)
            Return ANSWER_OK
        End If
        Return If(File.Exists(strLive), ANSWER_OK, funcRefuse("broadcast " & strUID & " not registered"))
    End Function

    ' End report sent by StopRecording: closes the encoder's open broadcasts.
    Private Function funcEndBroadcast(ByVal strPath As String) As String
        Dim strKey As String = funcPart(strPath, arrReportKeys, 0)
        If Not funcKnownEncoder(strKey) Then Return funcRefuse("unknown encoder key")
        Dim strFolder As String = Path.Combine(strDataFolder, "broadcasts", strKey)
        Dim arrLive As String() = If(Directory.Exists(strFolder), Directory.GetFiles(strFolder, "*.live"), New String() {})
        If arrLive.Length = 0 Then Return funcRefuse("no live broadcast registered")
        Dim strReport As String = "Ended " & Date.UtcNow.ToString("u") & " Name=" & funcPart(strPath, arrReportKeys, 1) & " Flag=" & funcPart(strPath, arrReportKeys, 2) &
            " Source=" & funcPart(strPath, arrReportKeys, 3) & " Dual=" & strPath.Contains(arrReportKeys(4)) & vbCrLf
        For Each strLive As String In arrLive
            File.AppendAllText(strLive, strReport)
            If File.Exists(Path.ChangeExtension(strLive, ".ended")) Then File.Delete(Path.ChangeExtension(strLive, ".ended"))
            File.Move(strLive, Path.ChangeExtension(strLive, ".ended"))
        Next
        Return ANSWER_OK
    End Function

    Private Function funcErrorReport(ByVal bytBody As Byte()) As String
        If bytBody.Length = 0 Then Return funcRefuse("empty report")
        Directory.CreateDirectory(Path.Combine(strDataFolder, "reports"))
        File.WriteAllBytes(Path.Combine(strDataFolder, "reports", Date.UtcNow.ToString("yyyyMMdd-HHmmss-fffffff") & ".txt"), bytBody)
        Return ANSWER_OK
    End Function

    ' Update check against the versions held in the updates folder (files named <version>.<extension>).
    Private Function funcUpdate(ByVal colParams As NameValueCollection, ByVal strBaseUrl As String) As String
        Dim strFolder As String = Path.Combine(strDataFolder, "updates")
        Dim verNewest As Version = Nothing
        Dim strNewest As String = ""
        For Each strFile As String In If(Directory.Exists(strFolder), Directory.GetFiles(strFolder), New String() {})
            Dim verFile As Version = Nothing
            If Version.TryParse(Path.GetFileNameWithoutExtension(strFile), verFile) AndAlso (verNewest Is Nothing OrElse verFile > verNewest) Then
                verNewest = verFile
                strNewest = Path.GetFileName(strFile)
            End If
        Next
        If colParams("File") IsNot Nothing Then
            If colParams("File") <> Path.GetFileName(colParams("File")) OrElse Not File.Exists(Path.Combine(strFolder, colParams("File"))) Then Return "Not found"
            strSendFile = Path.Combine(strFolder, colParams("File"))
            Return ""
        End If
        Dim verAsked As Version = Nothing
        If Not Version.TryParse(Split(colParams("Version") & "", "+")(0), verAsked) Then Return funcRefuse("no version")
        If verNewest Is Nothing OrElse verNewest <= verAsked Then Return ANSWER_OK
        Return verNewest.ToString() & vbCrLf & strBaseUrl & "Update.aspx?File=" & Uri.EscapeDataString(strNewest)
    End Function

    Private Function funcSignIn(ByVal strUser As String, ByVal strPassword As String) As String
        If strAccountUser = "" OrElse strUser <> strAccountUser OrElse strPassword <> strAccountPassword Then Return ""
        Dim strToken As String = Guid.NewGuid().ToString("N")
        Directory.CreateDirectory(Path.Combine(strDataFolder, "tokens"))
        File.WriteAllText(Path.Combine(strDataFolder, "tokens", strToken & ".txt"), strUser)
        Return strToken
    End Function

    Private Function funcKnownToken(ByVal strToken As String) As Boolean
        If strToken Is Nothing OrElse Not Regex.IsMatch(strToken, "^[0-9a-f]{32}$") Then Return False
        Dim strFile As String = Path.Combine(strDataFolder, "tokens", strToken & ".txt")
        Return File.Exists(strFile) AndAlso File.ReadAllText(strFile) = strAccountUser
    End Function

    Private Function funcKnownEncoder(ByVal strKey As String) As Boolean
        Return strKey IsNot Nothing AndAlso Regex.IsMatch(strKey, "^[0-9a-f]{32}$") AndAlso File.Exists(Path.Combine(strDataFolder, "encoders", strKey & ".txt"))
    End Function

    ' An error text as the program reads it: Base64 of UTF-8 text holding the error marker.
    Private Function funcRefuse(ByVal strReason As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(ERROR_MARK & " " & strReason))
    End Function

    Private Function funcPage(ByVal strTitle As String, ByVal strBody As String, ByVal strMessage As String) As String
        Return "<!DOCTYPE html><html><head><title>" & strTitle & "</title></head><body>" & strBody &
            If(strMessage = "", "", "<script>window.chrome.webview.postMessage('" & strMessage & "');</script>") & "</body></html>"
    End Function

    ' The text after one key of the URL, up to the next key of the same request.
    Private Function funcPart(ByVal strText As String, ByVal arrKeys As String(), ByVal intIndex As Integer) As String
        Dim intStart As Integer = strText.IndexOf(arrKeys(intIndex))
        If intStart < 0 Then Return ""
        intStart += arrKeys(intIndex).Length
        Dim intEnd As Integer = strText.Length
        For Each strKey As String In arrKeys
            Dim intAt As Integer = strText.IndexOf(strKey, intStart)
            If intAt >= 0 AndAlso intAt < intEnd Then intEnd = intAt
        Next
        Return strText.Substring(intStart, intEnd - intStart)
    End Function

    ' The uploaded file's name from its Base64 form, else the stream id.
    Private Function funcFileName(ByVal strBase64 As String, ByVal strStream As String) As String
        Try
            Dim strName As String = Path.GetFileName(Encoding.UTF8.GetString(Convert.FromBase64String(strBase64)).Replace("\", "/"))
            If strName <> "" AndAlso Not strName.Any(Function(c) Char.IsControl(c) OrElse c = ChrW(&HFFFD)) Then Return strName
        Catch ex As Exception
        End Try
        Return strStream & ".mp4"
    End Function

    Private Function funcSafeName(ByVal strName As String) As String
        Return Regex.Replace(If(strName, ""), "[^A-Za-z0-9_-]", "_")
    End Function

    Private Function funcIsPage(ByVal strPath As String, ByVal strPage As String) As Boolean
        Return strPath.EndsWith(strPage, StringComparison.OrdinalIgnoreCase)
    End Function

End Module
