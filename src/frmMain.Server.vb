' Runs the server side of the encoder window. An upload runs on a worker thread while the window
' copies the current queue item's status and progress into its grid row. Finished rows get link
' cells, and clicks on those cells open the player, delete the encoded files or reveal the file in
' Explorer. Sign-in keeps an encoder key and a token in a two-line file beside the program and
' sends them to the server's pages as form posts; a one-second timer then enables the dashboard.
' Every request builds its address through GetServerUrl. Option Compare Text makes each = and <>
' between strings in this file case-insensitive, so status tests such as "Termine" match any
' casing.
Option Compare Text
Imports System.Threading
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports App.Instances

Partial Public Class frmMain
    Inherits Form

#Region "Declarations"

#End Region 'Declarations


#Region "Methods"

    ''' <summary>
    ''' Starts OnStatusMessageReceived on a worker thread, then polls it from the UI thread and
    ''' copies the item's Status and UploadProgress into its row until the thread ends. Returns True
    ''' when the upload ends or the user stops it, and False only when an exception is caught.
    ''' </summary>
    Private Function ProcessQueueItem() As Boolean
        Try
            Dim thrdMonitorQueueItemUpload As New Thread(AddressOf OnStatusMessageReceived)
            ' The worker receives the server URL as its start argument, so the URL is read here on
            ' the UI thread and not by the worker.
            thrdMonitorQueueItemUpload.Start(GetServerUrl())

            ' There is no wait between passes. Each pass rewrites the cells, so an UploadProgress
            ' of 42 shows as "42 %" in the move-progress cell.
            Do While thrdMonitorQueueItemUpload.IsAlive = True
                ' The stop flag is set outside this method. On stop the worker is aborted and the
                ' method returns at once, so the row keeps the stop message and never gets its
                ' finished cells below.
                If globBoolPublishStopClicked = True Then
                    Prop.CurrentQueueItem.StatusCell.Value = "Publication arrêtée à la demande de l'utilisateur."
                    thrdMonitorQueueItemUpload.Abort()
                    Return True
                Else
                    ' The text is searched in both the cell and the item's Status, so failure text
                    ' already shown in the cell is still caught after Status moves on. Both
                    ' branches write the same cells; the failure branch only adds the log line,
                    ' once per pass.
                    If InStr(CStr(Prop.CurrentQueueItem.StatusCell.Value), "Encoder failed", CompareMethod.Text) <> 0 Or _
                      InStr(Prop.CurrentQueueItem.Status, "Encoder failed", CompareMethod.Text) <> 0 Then
                        'encoding failed 
                        Prop.CurrentQueueItem.MoveProgressCell.Value = CStr(Prop.CurrentQueueItem.UploadProgress) & " %"
                        Prop.CurrentQueueItem.StatusCell.Value = Prop.CurrentQueueItem.Status
                        subLog("Encoding failed!")
                    Else
                        Prop.CurrentQueueItem.MoveProgressCell.Value = CStr(Prop.CurrentQueueItem.UploadProgress) & " %"
                        Prop.CurrentQueueItem.StatusCell.Value = Prop.CurrentQueueItem.Status
                    End If
                End If

                ' Pumps the message queue so the grid redraws and a Stop click can set the flag.
                ' Without it the click would not be handled until the loop ended.
                Application.DoEvents()

            Loop 'loop until thread no longer alive

            ' Reached only when the worker ended by itself; a user stop has already returned
            ' above.
            subLog("Upload thread stopped...")

            ' The status can change after the last pass and before the thread ends, so the cells take
            ' the item's final status and progress here.
            Prop.CurrentQueueItem.MoveProgressCell.Value = CStr(Prop.CurrentQueueItem.UploadProgress) & " %"
            Prop.CurrentQueueItem.StatusCell.Value = Prop.CurrentQueueItem.Status
            If InStr(CStr(Prop.CurrentQueueItem.StatusCell.Value), "Encoder failed", CompareMethod.Text) <> 0 Or _
                InStr(Prop.CurrentQueueItem.Status, "Encoder failed", CompareMethod.Text) <> 0 Then
                'encoding failed 
                Prop.CurrentQueueItem.MoveProgressCell.Value = CStr(Prop.CurrentQueueItem.UploadProgress) & " %"
                Prop.CurrentQueueItem.StatusCell.Value = Prop.CurrentQueueItem.Status
                ' Forces the grid to draw the failure before the row cells are changed below.
                dgvListView.Refresh()
                subLog("Encoding failed!")

            End If
            'update queue grid

            Dim drgr As DataGridViewRow = Prop.CurrentQueueItem.GridRow

            ' Success is only an exact "Termine" Status, in any casing under Option Compare Text.
            ' Every other value, including an empty one, takes the Else branch.
            If Prop.CurrentQueueItem.Status = "Termine" Then
                Prop.CurrentQueueItem.MoveProgressCell.Value = "Terminé"
                ' Without approval the cell holds "Termine" followed by a new line and nothing
                ' after it.
                Prop.CurrentQueueItem.StatusCell.Value = "Termine" & vbNewLine & If(Prop.CurrentQueueItem.ApprovalRequired = True, "En attente d'approbation.", "")
                ' Ticks the row's select box so the finished row counts as selected.
                TryCast(drgr.Cells(colSelect.Index), DataGridViewCheckBoxCell).Value = True
                ' A read-only check box does not toggle, so a finished row can no longer be
                ' unticked.
                TryCast(drgr.Cells(colSelect.Index), DataGridViewCheckBoxCell).ReadOnly = True

                ' OnGridCellClick later reads this ID to build the player links and the delete
                ' request.
                drgr.Cells(colID.Index).Value = Prop.CurrentQueueItem.ClipDataID
                'MP4
                SetGridCell(drgr, colMP4.Index, CreateLinkCell("Publier"))
                ' Both are link cells, so OnGridCellClick acts on them; the two player addresses
                ' differ only by the PVR format parameter.
                SetGridCell(drgr, colPVR.Index, CreateLinkCell("Publier"))

                ' As plain text cells, these two columns fall to Case Else in OnGridCellClick, so
                ' a finished row offers neither deletion nor reveal in Explorer.
                SetGridCell(drgr, colMP4FH.Index, CreateTextCell("Publier"))
                drgr.Cells(colMP4FH.Index).ReadOnly = True
                SetGridCell(drgr, colMove.Index, CreateTextCell("Récupérer"))
                drgr.Cells(colMove.Index).ReadOnly = True

                ' Only the first entry of MP4FnP is passed. With False, its data file is renamed
                ' to ".published" and nothing is deleted.
                subAllowPublish(Prop.CurrentQueueItem.MP4FnP(0), False)
            Else
                ' An item whose Status is still empty after the worker ends is reported as an
                ' encoding failure.
                If Prop.CurrentQueueItem.Status = "" Then
                    Prop.CurrentQueueItem.StatusCell.Value = "Échec de l'encodage."
                End If
                ' Unfinished rows get a clickable "Récupérer" link, which OnGridCellClick turns
                ' into an Explorer window with the file selected.
                SetGridCell(drgr, colMove.Index, CreateLinkCell("Récupérer"))
                drgr.Cells(colMove.Index).ReadOnly = False
            End If

        Catch ex As Exception
            ' The full exception text goes to the log, and the short message goes into the row's
            ' status cell.
            subLogErr(New Exception("Exception: " & ex.ToString()), "")
            Prop.CurrentQueueItem.StatusCell.Value = "Exception: " & ex.Message
            Return False

        End Try
        Return True

    End Function

    ''' <summary>
    ''' Builds a plain text cell in the grid's default font face and size at regular weight. The
    ''' same window background for normal and selected states means selecting the row does not
    ''' highlight this cell. If the styling throws, the error is logged and the cell is still
    ''' returned, possibly without its value.
    ''' </summary>
    Private Function CreateTextCell(ByVal str As Object) As DataGridViewTextBoxCell

        Dim localCell As New DataGridViewTextBoxCell
        Try
            localCell.Style.Font = New Font(dgvListView.DefaultCellStyle.Font.Name, dgvListView.DefaultCellStyle.Font.Size, FontStyle.Regular)
            localCell.Style.BackColor = SystemColors.Window
            localCell.Style.SelectionBackColor = SystemColors.Window

            localCell.Value = CStr(str)

        Catch ex As Exception
            subLogErr(ex, "")

        End Try

        Return localCell

    End Function

    ''' <summary>
    ''' Puts objCell in the row's column intColumn. Mono's cell collection inserts the cell there
    ''' instead of replacing the old one, which then stands one column on and is removed.
    ''' </summary>
    Private Sub SetGridCell(ByVal drgr As DataGridViewRow, ByVal intColumn As Integer, ByVal objCell As DataGridViewCell)
        drgr.Cells(intColumn) = objCell
        ' Example: on a grid of 8 columns, a row that now holds 9 cells has the displaced old cell
        ' at intColumn + 1 removed, which brings it back to 8.
        If drgr.Cells.Count > drgr.DataGridView.Columns.Count Then drgr.Cells.RemoveAt(intColumn + 1)
    End Sub

    ''' <summary>
    ''' Builds a link cell in fixed blues. The visited colour equals the normal one, so a clicked
    ''' link looks the same afterwards.
    ''' </summary>
    Private Function CreateLinkCell(ByVal str As Object) As DataGridViewLinkCell

        Dim localCell As New DataGridViewLinkCell
        Try
            localCell.Value = CStr(str)
            localCell.LinkColor = Color.FromArgb(0, 102, 204)
            localCell.ActiveLinkColor = Color.FromArgb(0, 51, 153)
            localCell.VisitedLinkColor = Color.FromArgb(0, 102, 204)

        Catch ex As Exception
            subLogErr(ex, "")

        End Try

        Return localCell

    End Function

    ''' <summary>
    ''' Acts on clicks in link cells by column: the player in MP4 or PVR format, deletion of the
    ''' encoded files, or the file shown in Explorer.
    ''' </summary>
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)

        Try
            'detect if header 
            If e.RowIndex = -1 Then Exit Sub
            ' A row or column index of -1 means a header was clicked.
            If e.ColumnIndex = -1 Then Exit Sub

            Dim drgr As DataGridViewRow = dgvListView.Rows(e.RowIndex)

            ' Select Case True runs the first case whose condition holds.
            Select Case True
                ' An editable check box falls through to the column tests below; they act on it
                ' only when it sits in one of the four handled columns.
                Case TypeOf drgr.Cells(e.ColumnIndex) Is DataGridViewCheckBoxCell

                    ' The check box ticks or unticks itself on its own click; toggling it here
                    ' too would undo that.
                    If drgr.Cells(e.ColumnIndex).ReadOnly = True Then Exit Sub

                ' The empty case lets link cells through to the column tests. Every other cell
                ' type, such as the text cells of finished rows, exits.
                Case TypeOf drgr.Cells(e.ColumnIndex) Is DataGridViewLinkCell
                Case Else
                    Exit Sub
            End Select


            Dim clm As DataGridViewColumn = drgr.Cells(e.ColumnIndex).OwningColumn
            ' CStr of an empty cell gives "", which IsNumeric rejects below.
            Dim strEventID As String = CStr(drgr.Cells(colID.Index).Value)

            If clm Is colMP4 Then
                ' CLIP_EMPTY marks a row the server has not numbered yet. The folder is the last
                ' two characters of the ID: "12345" gives Folder=45, and a one-digit "7" gives
                ' Folder=7.
                If Not IsNumeric(strEventID) OrElse strEventID = CLIP_EMPTY Then Exit Sub
                subOpenFileInDefaultApp(GetServerUrl() & "/Player.aspx?ID=" & strEventID & "&Folder=" & Strings.Right(strEventID, 2))
            ElseIf clm Is colPVR Then
                If Not IsNumeric(strEventID) OrElse strEventID = CLIP_EMPTY Then Exit Sub
                subOpenFileInDefaultApp(GetServerUrl() & "/Player.aspx?ID=" & strEventID & "&Folder=" & Strings.Right(strEventID, 2) & "&Format=PVR")
            ElseIf clm Is colMP4FH Then

                ' Any answer but Yes leaves the files and the row as they are.
                If ShowMessageBox("Supprimer tous les fichiers(s) encodés sélectionnés?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) <> DialogResult.Yes Then Exit Sub

                ' Deletes the encoded video named in colMP4File and its data file; the server is
                ' told afterwards.
                subAllowPublish(CStr(drgr.Cells(colMP4File.Index).Value), True)

                If IsNumeric(strEventID) Then
                    If strEventID <> CLIP_EMPTY Then
                        SubmitEncodeRequest(CInt(strEventID))
                    End If
                End If

                ' Mono's grid still reads the clicked cell after this handler, so the row goes once
                ' the click has ended.
                BeginInvoke(Sub() dgvListView.Rows.Remove(drgr))

            ElseIf clm Is colMove Then
                ' The /select, switch with the quoted path opens the containing folder with the
                ' file highlighted.
                Dim procManageProg As Process = Process.Start("explorer.exe", CStr("/select,""" & drgr.Cells(colMP4File.Index).Value & """"))
            End If

        Catch ex As Exception
            subLogErr(ex, "")

        End Try


    End Sub

    ''' <summary>
    ''' Posts an empty form to the encoder-queue page with the encoder key, Delete=1 and the row's
    ''' ID. Every failure, including an HTTP error status, is logged and not raised, so the caller
    ''' removes the row either way.
    ''' </summary>
    Private Sub SubmitEncodeRequest(ByVal intPkID As Integer)
        'update remote db
        Try

            Dim strRequestParameters(4) As String
            strRequestParameters(0) = GetServerUrl()
            strRequestParameters(1) = "/EncoderQueue.aspx?Action=ZIP_FLV&EncoderKey="
            strRequestParameters(2) = Prop.EncoderKey
            strRequestParameters(3) = "&Delete=1"
            ' "&PkID=" is 6 characters, which leaves 10 for the number. Any non-negative Integer
            ' has at most 10 digits, so 12345 gives "&PkID=12345" with nothing cut.
            strRequestParameters(4) = Strings.Left("&PkID=" & CStr(intPkID), 16)

            Dim strRequest As String = String.Concat(strRequestParameters)
            ' The log line shows the request with the encoder key replaced by ***.
            subLog(Replace(strRequest, Prop.EncoderKey, "***"))

            ' This setting is process-wide and holds for every later request made by the program,
            ' not just this one.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim myHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(strRequest), HttpWebRequest)
            With myHttpWebRequest
                .AllowAutoRedirect = True
                .MaximumAutomaticRedirections = 10
                .Timeout = 30000
                .ProtocolVersion = HttpVersion.Version10
                .Method = "POST"
                ' With a zero length, opening and closing the request stream at once sends the
                ' POST with an empty body.
                .ContentLength = 0
                .ContentType = "application/x-www-form-urlencoded"
                .KeepAlive = True
                .AllowWriteStreamBuffering = True
                .Pipelined = True

            End With

            Dim myCookieContainer As New CookieContainer()
            myHttpWebRequest.CookieContainer = myCookieContainer

            Using myStream As Stream = myHttpWebRequest.GetRequestStream()
                myStream.Close()
            End Using

            Using myHttpWebResponse As HttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)

                ' The response text is read but never used. Only HTTP errors, which GetResponse
                ' raises as exceptions, reach subLogErr.
                Dim strResponse As String = New StreamReader(myHttpWebResponse.GetResponseStream()).ReadToEnd()

                myHttpWebResponse.Close()

            End Using
            myHttpWebRequest = Nothing

        Catch ex As Exception
            subLogErr(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Opens a TCP connection to the server host, on port 443 when the URL starts with https and on
    ''' 80 otherwise. Returns True only if Connect succeeds. Connection errors are swallowed by the
    ''' inner handler, so the outer one logs only other failures. The 5000 ms limits cover sending
    ''' and receiving; Connect itself is not bound by them.
    ''' </summary>
    Private Function CanConnectToServer() As Boolean
        Dim blnConnected As Boolean = False
        Try
            Try
                Using tcpConnection As New TcpClient()
                    tcpConnection.SendTimeout = 5000
                    tcpConnection.ReceiveTimeout = 5000
                    Dim intPort As Integer = 80
                    If GetServerUrl().ToLower().StartsWith("https") Then
                        intPort = 443
                    End If
                    tcpConnection.Connect(GetServerHost(), intPort)
                    blnConnected = True
                    tcpConnection.Close()
                End Using
            Catch exConnect As Exception
            End Try
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        Return blnConnected
    End Function

    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.F5 Then
                ' F5 runs the same handler as the refresh button, with no sender or arguments.
                OnRefreshClick(Nothing, Nothing)
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub ShowOptionsDialog(ByVal sender As Object, ByVal e As EventArgs)
        Try
            txtServerAddress.Text = RemoveUrlPrefix(txtServerAddress.Text, "http://", True)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Function GetServerUrl() As String
        Return CStr(cboProtocol.SelectedItem & RemoveUrlPrefix(txtServerAddress.Text, "http://", True))
    End Function

    Private Function GetServerHost() As String
        Return RemoveUrlPrefix(txtServerAddress.Text, "http://", True)
    End Function

    Private Function CheckProxyConnection(ByRef strPort As String) As Boolean
        Dim blnConnected As Boolean = False
        Try
            Try
                Dim strProxy As String = String.Empty
                Dim strBypass As String = String.Empty
                GetPublishUrls(0, strProxy, strBypass)
                strPort = "8080"
                strProxy = strProxy.ToLower().Replace("http://", "")
                If Not strProxy.Contains(":") Then
                    Return False
                End If
                Dim strHost As String = strProxy.Split(":"c)(0)
                strPort = strProxy.Split(":"c)(1).Split("/"c)(0)
                If Not IsNumeric(strPort) Then
                    Return False
                End If
                Using tcpConnection As New TcpClient()
                    tcpConnection.SendTimeout = 5000
                    tcpConnection.ReceiveTimeout = 5000
                    tcpConnection.Connect(strHost, CInt(strPort))
                    blnConnected = True
                    tcpConnection.Close()
                End Using
            Catch exConnect As Exception
            End Try
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        Return blnConnected
    End Function

    ''' <summary>
    ''' With error reports switched off, the collected errors are discarded. Otherwise a background
    ''' thread, which cannot keep the process alive, sends them through OnDataMessageReceived, but
    ''' only when there are errors and the program file exists.
    ''' </summary>
    Private Sub StartErrorReport()
        Try
            If Not mnuSendErrorReports.Checked Then
                Prop.lstErrors.Clear()
                Exit Sub
            End If
            If Prop.lstErrors.Count = 0 OrElse Not File.Exists(Path.GetFullPath(Application.ExecutablePath)) Then
                Exit Sub
            End If
            Dim thrdErrorReport As New Thread(AddressOf OnDataMessageReceived)
            thrdErrorReport.IsBackground = True
            thrdErrorReport.Start(GetServerUrl())
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Posts the machine name, date, OS, version, owner and every collected error as one form body.
    ''' Two errors give "...&amp;Errors=&amp;Error1=a;&amp;Error2=b;", followed by a new line and
    ''' the startup path. The list is cleared only after a successful post, so a failed report keeps
    ''' the errors for the next attempt. ReportingErrors returns to False in both cases, because the
    ''' handler is empty.
    ''' </summary>
    Private Sub SubmitErrorReport(ByVal strUrl As String)
        Try
            Prop.ReportingErrors = True
            Dim strReportParts(10) As String
            strReportParts(0) = "Machine="
            strReportParts(1) = Environment.MachineName
            strReportParts(2) = "&Date="
            strReportParts(3) = Date.Now.ToString()
            strReportParts(4) = "&OS="
            Dim strData As String
            Dim myHttpWebRequest As HttpWebRequest
            Dim strOSDetails As String = ""
            ' The returned string is the bare OS version; the variant with 32- or 64-bit goes into
            ' strOSDetails.
            strReportParts(5) = subGetOSVersion(strOSDetails)
            strReportParts(6) = "&Version="
            strReportParts(7) = Application.ProductVersion
            strReportParts(8) = "&Owner="
            strReportParts(9) = lblOwner.Text
            strReportParts(10) = "&Errors="
            strData = String.Concat(strReportParts)
            For intIndex As Integer = 0 To Prop.lstErrors.Count - 1
                strData = strData & "&Error" & CStr(intIndex + 1) & "=" & Prop.lstErrors(intIndex) & ";"
            Next
            strData = strData & Environment.NewLine & Application.StartupPath
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            myHttpWebRequest = CType(WebRequest.Create(strUrl & "?Report=" & CStr(1)), HttpWebRequest)
            myHttpWebRequest.AllowAutoRedirect = True
            myHttpWebRequest.MaximumAutomaticRedirections = 10
            myHttpWebRequest.Timeout = 30000
            myHttpWebRequest.Method = "POST"
            ' The length counts UTF-8 bytes. StreamWriter on a stream writes UTF-8 without a
            ' byte-order mark by default, so the bytes sent match this count.
            myHttpWebRequest.ContentLength = Encoding.UTF8.GetByteCount(strData)
            myHttpWebRequest.ContentType = "application/x-www-form-urlencoded"
            myHttpWebRequest.AllowWriteStreamBuffering = True
            Using myStreamWriter As New StreamWriter(myHttpWebRequest.GetRequestStream())
                myStreamWriter.Write(strData)
                myStreamWriter.Close()
            End Using
            Using myHttpWebResponse As HttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)
                myHttpWebResponse.Close()
            End Using
            myHttpWebRequest = Nothing
            Prop.lstErrors.Clear()
        Catch ex As Exception
        End Try
        Prop.ReportingErrors = False
    End Sub

    ''' <summary>
    ''' Sets the process-wide default proxy used by the WebRequest and WebClient calls in this file.
    ''' There are three choices: the manual host and port with credentials, the system proxy with
    ''' the logged-on user's credentials, or an empty WebProxy, which connects directly.
    ''' </summary>
    Private Sub ApplyProxySettings()
        Try
            If chkUseProxy.Checked Then
                Dim proxyCredentials As NetworkCredential = Nothing
                If txtProxyDomain.Text = "" Then
                    proxyCredentials = New NetworkCredential(txtProxyUser.Text, txtProxyPassword.Text)
                Else
                    ' A domain is passed only when the domain box is filled.
                    proxyCredentials = New NetworkCredential(txtProxyUser.Text, txtProxyPassword.Text, txtProxyDomain.Text)
                End If
                If txtProxyPassword.Text = "" Then
                    ' An empty password replaces the typed credentials with the default ones, cast
                    ' to NetworkCredential.
                    proxyCredentials = CType(CredentialCache.DefaultCredentials, NetworkCredential)
                End If
                ' The True argument lets local addresses bypass the manual proxy.
                WebRequest.DefaultWebProxy = New WebProxy(txtProxyHost.Text & ":" & txtProxyPort.Text, True, Nothing, proxyCredentials)
            ElseIf chkUseSystemProxy.Checked Then
                WebRequest.DefaultWebProxy = WebRequest.GetSystemWebProxy()
                WebRequest.DefaultWebProxy.Credentials = CredentialCache.DefaultCredentials
            Else
                WebRequest.DefaultWebProxy = New WebProxy()
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RefreshEncodingQueue()
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub UpdateDisplayState()
        Try
            ' The only display change made here is hiding the progress bar.
            tsProgressBar.Visible = False
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the sign-in steps in order. It loads the saved key and token and shows the login panel.
    ''' It stops with the server settings shown when no server address is set; registers the encoder
    ''' when no key is kept; offers to install the encoder component; then tries an automatic
    ''' sign-in. Each early exit leaves the user at the section shown so far.
    ''' </summary>
    Private Sub OnFormLoadSignIn(ByVal sender As Object, ByVal e As EventArgs)
        Try
            tsProgressBar.Visible = False
            InitializeEncoderSettings()
            pnlLogin.Visible = True
            pnlLogin.Refresh()
            If Len(GetServerUrl()) <= 8 Then
                subShowSection(grbServerSettings, True, False)
                Exit Sub
            End If
            If Not grbSectionSpecifics.Visible Then
                subShowSection(grbSectionSpecifics, True, False)
            End If
            If Prop.EncoderKey = "" Then
                ' A failed registration has already shown its own message, so the login panel
                ' simply stays.
                If Not RegisterEncoder() Then
                    Exit Sub
                End If
            End If
            If Not mnuSkipComponentCheck.Checked Then
                If Not IsEncoderComponentInstalled() Then
                    If ShowMessageBox("Un composant requis n'est pas installé. Voulez-vous l'installer maintenant?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) = DialogResult.Yes Then
                        InstallEncoderComponent()
                    End If
                End If
            End If
            ' An automatic sign-in needs the checkbox and a token kept from the last session.
            If chkAutoLogin.Checked AndAlso Prop.UserCanAutoAuth Then
                If TryAutoAuthenticate() Then
                    subCompleteAutoLogin()
                    Exit Sub
                End If
            End If
            If grbSectionSpecifics.Visible Then
                ' With the login panel and the specifics section both still visible, the user is
                ' left at the login panel.
                If pnlLogin.Visible Then
                    Exit Sub
                End If
            End If
            subShowSection(grbEncodingManagerCommands, True, False)
        Catch ex As Exception
            subLogErr(ex, "")
            ' Any unexpected failure is logged and also shown in a message box.
            Dim dlgRes As DialogResult = ShowMessageBox("Erreur : " & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the dashboard after a sign-in. Both sections are disabled first; the restrictions
    ''' timer re-enables them a second later from globBoolAuthenticatedOK. The method then imports
    ''' recordings, checks for updates unless that check is turned off, loads the partner company's
    ''' dates and, if the menu item is checked, starts encoding automatically.
    ''' </summary>
    Public Sub subAuthenticatedOK()
        Try
            globBoolMonitoringWBState = False
            globBoolLogoutClicked = False

            grbEncodingManagerCommands.Enabled = False
            grbSectionSpecifics.Enabled = False
            Dim strOwner As String = Prop.OwnerFullName
            ' The full name is preferred, and the short owner name stands in when it is empty.
            If strOwner = "" Then strOwner = Prop.OwnerName
            Me.Text = "GalbeVan Encoder"
            lblSectionStatus.Text = "Tableau de bord de " & strOwner
            lblSectionStatus.Visible = True

            ImportRecordingFiles()

            ' Set before the timer starts, so the tick finds it True and enables the sections.
            globBoolAuthenticatedOK = True

            StartRestrictionsTimer(Nothing, Nothing)

            subLog("4: GalbeVan Encoder Started")

            Try

                ' The restriction is applied now and again by the timer tick.
                ApplyPermissionRestriction(Nothing, Nothing)

            Catch ex As Exception
                subLogErr(ex, "")

            End Try

            If Not Prop.DoNotCheckForEncoderUpdates Then
                subCheckForAppUpdates()
            End If

            Try

                If chkHasSubCompanies.Checked Then
                    Dim CBI As ComboboxItem
                    ' With no company selected, CBI is Nothing and reading HexColor below throws
                    ' into the inner handler.
                    CBI = CType(cboOtherCompanies.SelectedItem, ComboboxItem)

                    Try
                        ' EndUpdate also runs in the inner handler, so the combo box never stays
                        ' suspended from drawing.
                        Me.cboSubEventDates.BeginUpdate()

                        subLoadCompanyEventDates(Me.cboSubEventDates, CStr(CBI.HexColor))

                        Me.cboSubEventDates.EndUpdate()


                    Catch ex As Exception
                        ' A failure loading the event dates is shown only through the progress
                        ' light and is not logged; the list is drawn again.
                        Me.cboSubEventDates.EndUpdate()
                        subRecordableInfoProgressLight(Me.grpProgressLight, False, False)
                    End Try

                End If

            Catch ex As Exception
                subLogErr(ex, "")
            End Try

            subPopulatePartnerCompaniesList()

            If mnuAutoStart.Checked Then
                ' Automatic encoding runs last, after the dashboard is enabled.
                subStartAutoEncoding()
            End If

            StopPreview(0)

        Catch ex As Exception
            subLogErr(ex, "")

            Dim dlgRes As DialogResult = ShowMessageBox("Erreur : " & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try

    End Sub

#End Region 'Methods

#Region "Server, sign-in and sections"

    ''' <summary>
    ''' The id a queue row has before the server gave it one.
    ''' </summary>
    Private Const CLIP_EMPTY As String = "0"

    ''' <summary>
    ''' The sign-in token kept for the next automatic sign-in.
    ''' </summary>
    Private globStrAuthToken As String = ""

    ''' <summary>
    ''' WithEvents lets OnRestrictionsTick handle its ticks. The tick stops the timer, so each Start
    ''' gives one tick about a second later.
    ''' </summary>
    Private WithEvents tmrRestrictions As New System.Windows.Forms.Timer With {.Interval = 1000}

    ''' <summary>
    ''' Holds the encoder key on its first line and the sign-in token on its second.
    ''' </summary>
    Private ReadOnly Property EncoderFileFnP As String
        Get
            ' The file lives in the program's startup folder.
            Return funcCombinePath(Application.StartupPath, "Encoder.txt")
        End Get
    End Property

    Private Function RemoveUrlPrefix(ByVal strUrl As String, ByVal strPrefix As String, ByVal blnIgnoreCase As Boolean) As String
        If strUrl.StartsWith(strPrefix, If(blnIgnoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)) Then
            Return strUrl.Substring(strPrefix.Length)
        End If
        Return strUrl
    End Function

    Private Sub subOpenFileInDefaultApp(ByVal strFnPOrUrl As String)
        Try
            ' Starting a path or URL opens it with whatever the system has associated with it; a
            ' failure is logged together with the target.
            Process.Start(strFnPOrUrl)
        Catch ex As Exception
            subLogErr(ex, strFnPOrUrl)
        End Try
    End Sub

    ''' <summary>
    ''' After an upload the data file is set aside so the item leaves the queue; with blnDelete the
    ''' video and its data file are deleted.
    ''' </summary>
    Private Sub subAllowPublish(ByVal strMP4FnP As String, ByVal blnDelete As Boolean)
        ' The data file path is the video path with every occurrence of that text removed, not
        ' only a trailing one. If the ".published" name already exists, File.Move throws to the
        ' caller.
        Dim strData As String = Replace(strMP4FnP, StringResolver.drc(6820), "")
        If blnDelete Then
            If File.Exists(strMP4FnP) Then File.Delete(strMP4FnP)
            If File.Exists(strData) Then File.Delete(strData)
        ElseIf File.Exists(strData) Then
            File.Move(strData, strData & ".published")
        End If
    End Sub

    Private Function subGetOSVersion(ByRef strDetails As String) As String
        ' strDetails gets the version plus 64-bit or 32-bit; the return value is the version
        ' alone.
        strDetails = Environment.OSVersion.VersionString & If(Environment.Is64BitOperatingSystem, " 64-bit", " 32-bit")
        Return Environment.OSVersion.VersionString
    End Function

    Private Sub subShowSection(ByVal grpSection As Control, ByVal blnShow As Boolean, ByVal blnHideOthers As Boolean)
        If blnHideOthers Then
            ' Every call in this file passes False, so showing a section never hides the other
            ' two.
            For Each grp As Control In {grbServerSettings, grbSectionSpecifics, grbEncodingManagerCommands}
                If grp IsNot grpSection Then grp.Visible = False
            Next
        End If
        grpSection.Visible = blnShow
        If blnShow Then grpSection.BringToFront()
    End Sub

    ''' <summary>
    ''' Posts a form to a page of the server and returns its answer.
    ''' </summary>
    Private Function funcServerRequest(ByVal strPage As String, ByVal strBody As String) As String
        ' The page name is appended to GetServerUrl as is, so any separating slash must come from
        ' the address text. HTTP and network errors propagate to the caller, and each caller here
        ' catches them.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Using wc As New WebClient()
            wc.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
            Return wc.UploadString(GetServerUrl() & strPage, strBody)
        End Using
    End Function

    Private Sub subSaveEncoderFile()
        ' The key goes on line one and the token on line two. An empty token writes an empty
        ' second line, which InitializeEncoderSettings reads back as "".
        File.WriteAllLines(EncoderFileFnP, {Prop.EncoderKey, globStrAuthToken})
    End Sub

    Private Sub InitializeEncoderSettings()
        If File.Exists(EncoderFileFnP) Then
            Dim arrLines As String() = File.ReadAllLines(EncoderFileFnP)
            ' Both lines are trimmed, so stray spaces or line endings in the file are dropped.
            If arrLines.Length > 0 Then Prop.EncoderKey = arrLines(0).Trim
            If arrLines.Length > 1 Then globStrAuthToken = arrLines(1).Trim
        End If
        ' Automatic sign-in becomes possible only when a non-empty token was read.
        Prop.UserCanAutoAuth = globStrAuthToken <> ""
        If Ini.AUTO_AUTH Then chkAutoLogin.Checked = True
    End Sub

    ''' <summary>
    ''' Asks the server for this encoder's key and keeps it.
    ''' </summary>
    Private Function RegisterEncoder() As Boolean
        ' The server's answer is kept only if it is exactly 32 lowercase hexadecimal characters;
        ' the pattern is case-sensitive, so uppercase hex fails. Any other answer is decoded from
        ' Base64 UTF-8 and shown as the error.
        Try
            Dim strKey As String = funcServerRequest("Register.aspx", "Machine=" & Uri.EscapeDataString(Environment.MachineName)).Trim
            If Not System.Text.RegularExpressions.Regex.IsMatch(strKey, "^[0-9a-f]{32}$") Then
                ShowMessageBox("Erreur : " & indBasics.GetBase64UTF8StringDecoded(strKey), MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Return False
            End If
            Prop.EncoderKey = strKey
            subSaveEncoderFile()
            subLog("Encoder registered.")
            Return True
        Catch ex As Exception
            subLogErr(ex, "")
            ShowMessageBox("Erreur : " & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Return False
        End Try
    End Function

    Private Function IsEncoderComponentInstalled() As Boolean
        Try
            ' Runs the component with -version and no window. All output is read before waiting,
            ' so the child cannot stall on a full output pipe. Exit code 0 counts as installed;
            ' any failure to start counts as missing.
            Using p As Process = Process.Start(New ProcessStartInfo(FileNames.FfmpegPath, "-version") With {.UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardOutput = True})
                p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return p.ExitCode = 0
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the folder where the encoder component belongs, so it can be put there.
    ''' </summary>
    Private Sub InstallEncoderComponent()
        Dim strFolder As String = Path.GetDirectoryName(Prop.FFMPEGFnP)
        ' CreateDirectory does nothing when the folder already exists.
        Directory.CreateDirectory(strFolder)
        subOpenFileInDefaultApp(strFolder)
    End Sub

    ''' <summary>
    ''' Signs the encoder in with a token: the one given (from the login page) or the one kept. The
    ''' answer also gives the site's live-broadcast host.
    ''' </summary>
    Friend Function TryAutoAuthenticate(Optional ByVal strToken As String = "") As Boolean
        ' Sends the key and token to the login page. The answer's lines are the status, owner
        ' name, full name, a new token and the live-broadcast host. Each success stores the new
        ' token. A short answer or another status clears the token and saves the file, so the next
        ' launch skips automatic sign-in.
        Try
            If strToken = "" Then strToken = globStrAuthToken
            If strToken = "" OrElse Prop.EncoderKey = "" Then Return False
            ' The answer is split on CRLF only; lines separated by a bare LF form one element and
            ' fail the length test below.
            Dim arrAnswer As String() = Split(funcServerRequest("Login.aspx", "EncoderKey=" & Uri.EscapeDataString(Prop.EncoderKey) & "&Token=" & Uri.EscapeDataString(strToken)), vbCrLf)
            If arrAnswer.Length < 5 OrElse arrAnswer(0) <> StringResolver.drc(24186) Then
                subLog("Automatic sign-in refused: " & indBasics.GetBase64UTF8StringDecoded(arrAnswer(0)))
                globStrAuthToken = ""
                Prop.UserCanAutoAuth = False
                subSaveEncoderFile()
                Return False
            End If
            Prop.OwnerName = arrAnswer(1)
            Prop.OwnerFullName = arrAnswer(2)
            globStrAuthToken = arrAnswer(3)
            Prop.RTMPServerHostname = arrAnswer(4)
            Prop.UserCanAutoAuth = True
            subSaveEncoderFile()
            Return True
        Catch ex As Exception
            subLogErr(ex, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hides the login panel, names the owner, shows the dashboard, runs the post-sign-in setup and
    ''' only then refreshes the queue.
    ''' </summary>
    Friend Sub subCompleteAutoLogin()
        pnlLogin.Visible = False
        lblOwner.Text = If(Prop.OwnerFullName = "", Prop.OwnerName, Prop.OwnerFullName)
        subShowSection(grbEncodingManagerCommands, True, False)
        subAuthenticatedOK()
        RefreshEncodingQueue()
    End Sub

    ''' <summary>
    ''' Ends the sign-in token on the server; the sign-out then returns to the login page.
    ''' </summary>
    Private Sub OnLogoutClick(ByVal sender As Object, ByVal e As EventArgs) Handles mi_Logout.Click
        Try
            ' A failed server call is only logged; the kept token is cleared locally below in
            ' either case.
            funcServerRequest("Logout.aspx", "EncoderKey=" & Uri.EscapeDataString(Prop.EncoderKey) & "&Token=" & Uri.EscapeDataString(globStrAuthToken))
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        globStrAuthToken = ""
        Prop.UserCanAutoAuth = False
        subSaveEncoderFile()
        ' The sign-out itself runs when tmrSignout ticks.
        tmrSignout.Enabled = True
    End Sub

    ''' <summary>
    ''' Once signed in, the sections are enabled and the permission restriction applied a moment
    ''' later, when the dashboard has settled.
    ''' </summary>
    Private Sub StartRestrictionsTimer(ByVal sender As Object, ByVal e As EventArgs)
        tmrRestrictions.Start()
    End Sub

    Private Sub OnRestrictionsTick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrRestrictions.Tick
        ' Stopping first makes each Start produce exactly one tick.
        tmrRestrictions.Stop()
        grbEncodingManagerCommands.Enabled = globBoolAuthenticatedOK
        grbSectionSpecifics.Enabled = globBoolAuthenticatedOK
        ApplyPermissionRestriction(Nothing, Nothing)
    End Sub

    Private Sub subCheckForAppUpdates()
        Try
            ' The answer's first line is either the up-to-date marker or a newer version number;
            ' the second line is the download address.
            Dim arrAnswer As String() = Split(New WebClient().DownloadString(GetServerUrl() & "Update.aspx?Version=" & Uri.EscapeDataString(Application.ProductVersion)), vbCrLf)
            ' Split always returns at least one element, so reading index 0 before the length test
            ' cannot fail.
            If arrAnswer(0) = StringResolver.drc(24186) OrElse arrAnswer.Length < 2 Then Exit Sub
            If ShowMessageBox("Version " & arrAnswer(0) & " disponible. Télécharger maintenant?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) = DialogResult.Yes Then
                subOpenFileInDefaultApp(arrAnswer(1))
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Publishes the waiting queue at once, as an automatic run.
    ''' </summary>
    Private Sub subStartAutoEncoding()
        RefreshEncodingQueue()
        ' Runs the same handler as the Publish/Stop button, as if it had been clicked.
        OnPublishStopClick(Nothing, Nothing)
    End Sub

    Private Sub subPopulatePartnerCompaniesList()
        ' Partner companies can be chosen only when the combo box has items.
        chkHasSubCompanies.Enabled = cboOtherCompanies.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Shows the event dates of a partner company, in the company's colour; none are held here.
    ''' </summary>
    Private Sub subLoadCompanyEventDates(ByVal cbo As ComboBox, ByVal strHexColour As String)
        cbo.Items.Clear()
        ' FromHtml takes "#RRGGBB" text or a colour name; invalid text throws, which the caller's
        ' inner handler catches.
        cbo.BackColor = ColorTranslator.FromHtml(strHexColour)
    End Sub

    Private Sub subRecordableInfoProgressLight(ByVal grp As Control, ByVal blnVisible As Boolean, ByVal blnEnabled As Boolean)
        grp.Visible = blnVisible
        grp.Enabled = blnEnabled
    End Sub

#End Region

End Class
