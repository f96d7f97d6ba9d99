' Publishes encoded video files from a queue grid to a server, one checked row at a time. The
' publish button toggles between starting a run in subPublishStart and setting the stop flag;
' subPublishStart turns each checked row into Prop.CurrentQueueItem and hands it to
' ProcessQueueItem. PublishQueueItem checks the item's files, validates its data through
' PrepareUploadFile, notifies the server with funcPublishGetLastUploadURL, then uploads each
' quality file as a series of separate HTTP requests, one per chunk. RefreshEncodingQueue rebuilds
' the grid by running the same PrepareUploadFile check on each data file and passing the result to
' UpdateGridRow. The state shared across these steps is Prop.CurrentQueueItem and
' globBoolPublishStopClicked.
Imports System.IO
Imports System.Net
Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Event Handlers"

    ''' <summary>
    ''' One button both starts and stops a run. It starts when its caption contains the idle text
    ''' that subPublishStart restores at the end, and stops otherwise. A call with a Nothing sender
    ''' counts as automatic publishing.
    ''' </summary>
    Private Sub OnPublishStopClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If btnPublish.Text.ToLower.Contains(StringResolver.drc(48895)) Then
                subPublishStart(sender Is Nothing)
            Else
                ' The stop path only sets state. The publish loop reads globBoolPublishStopClicked
                ' after each item, and PublishQueueItem's catch reads it to suppress error
                ' statuses.
                btnPublish.Enabled = IntConstants.dqv(35280) <> 0
                globBoolPublishStopClicked = IntConstants.dqv(35284) <> 0
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each failed check writes a reason into Status and returns without throwing. The order is:
    ''' data file, 540p MP4, data validation, server notification, then the chunked upload of each
    ''' quality index.
    ''' </summary>
    Private Sub PublishQueueItem(ByVal strEncoderID As String)

        Try

            If Not indBasics.funcFileExists(Prop.CurrentQueueItem.DataFileFnP) Then
                Prop.CurrentQueueItem.Status = StringResolver.drc(81216)
                Exit Sub
            End If

            If Not indBasics.funcFileExists(Prop.CurrentQueueItem.MP4FnP(Quality.QualityHeight540p)) Then
                Prop.CurrentQueueItem.Status = StringResolver.drc(81297)
                Exit Sub
            End If

            Prop.CurrentQueueItem.Status = StringResolver.drc(81372)
            ' Val reads only the leading numeric part of the extracted stream ID, so an ID with no
            ' leading digits becomes 0.
            Prop.CurrentQueueItem.ClipDataID = CInt(Val(indBasics.getStreamIDFromFileName(Prop.CurrentQueueItem.MP4FnP(Quality.QualityHeight540p))))

            ' This holds PrepareUploadFile's check result, not a token. It equals the success text
            ' only when every check passed.
            Dim strLastAccessToken As String = PrepareUploadFile(Prop.CurrentQueueItem.DataFileFnP)
            If strLastAccessToken <> StringResolver.drc(24186) Then
                Prop.CurrentQueueItem.Status = String.Concat(StringResolver.drc(81393), strLastAccessToken)
                Exit Sub
            End If

            Prop.CurrentQueueItem.Status = StringResolver.drc(81426)
            ' The encoder ID is passed as the server URL prefix. Any answer other than the success
            ' text, including an exception message, becomes the visible status.
            Dim strUploadURL As String = funcPublishGetLastUploadURL(strEncoderID)
            If strUploadURL <> StringResolver.drc(24186) Then
                Prop.CurrentQueueItem.Status = strUploadURL
                Exit Sub
            End If

            ' When an audio path is set and that file exists, the flag turns False, and the loop
            ' below then ends before reaching the EncodingOnlyAudio index. A path that is set but
            ' missing is only logged and leaves the flag True.
            Dim boolAudio As Boolean = True
            If Prop.CurrentQueueItem.MP4FnP(Quality.EncodingOnlyAudio) <> "" Then
                If indBasics.funcFileExists(Prop.CurrentQueueItem.MP4FnP(Quality.EncodingOnlyAudio)) Then
                    boolAudio = False
                Else
                    subLogErr(New Exception(String.Concat(StringResolver.drc(81457), Prop.CurrentQueueItem.MP4FnP(Quality.EncodingOnlyAudio), StringResolver.drc(81601), Prop.CurrentQueueItem.MP4FnP(Quality.EncodingOnlyAudio))), "")
                End If
            End If

            Dim boolFileError As Boolean = False

            'Upload encoded files to Server
            Dim subNewQuality As Integer
            ' The bounds are inclusive, so indexes 0 through EncodingOnlyAudio are visited, and
            ' each index selects the file in MP4FnP.
            For subNewQuality = 0 To Quality.EncodingOnlyAudio
                If subNewQuality = Quality.EncodingOnlyAudio AndAlso boolAudio = False Then
                    Exit For
                Else

                    ' The shown number is one-based: index 0 appears as 1. The number is added
                    ' only while the audio flag is True.
                    Prop.CurrentQueueItem.Status = String.Concat(StringResolver.drc(81668), If(boolAudio, String.Concat(StringResolver.drc(81707), CStr(subNewQuality + 1), StringResolver.drc(81722)), ""))

                    Dim longFileSize As Long = indBasics.funcGetFileSize(Prop.CurrentQueueItem.MP4FnP(subNewQuality))

                    ' The whole request address is built here. It carries the encoder ID prefix,
                    ' encoder key, stream ID, file size, a formatted UTC file time, the same
                    ' getBase64string value PrepareUploadFile compares with the stored hash, and
                    ' the quality index. Only the chunk bytes go in the body.
                    Dim strNewHTTPPostData As String = String.Concat(strEncoderID, StringResolver.drc(60051), Prop.EncoderKey, StringResolver.drc(81735), indBasics.getStreamIDFromFileName(Prop.CurrentQueueItem.MP4FnP(Quality.QualityHeight540p)), StringResolver.drc(81742), CStr(longFileSize), StringResolver.drc(81749), Date.Now.ToFileTimeUtc.ToString(StringResolver.drc(58313)), StringResolver.drc(81756), indBasics.getBase64string(Prop.CurrentQueueItem.MP4FnP(subNewQuality)), StringResolver.drc(81773), CStr(subNewQuality), StringResolver.drc(81782))

                    ' The chunk size is the file size divided by a constant, then clamped from
                    ' both sides, each side with its own limit and replacement value. Because "/"
                    ' yields a Double and CLng rounds half to even, a quotient of 2.5 becomes 2.
                    Dim longChunkSize As Long = CLng(longFileSize / IntConstants.dqy(34960))
                    If longChunkSize < IntConstants.dqv(34968) Then
                        longChunkSize = IntConstants.dqv(34972)
                    End If
                    If longChunkSize > IntConstants.dqv(34976) Then
                        longChunkSize = IntConstants.dqv(34980)
                    End If
                    ' The array is sized a little larger than one chunk, but each Read is capped
                    ' at longChunkSize, so the extra bytes are never sent.
                    Dim subNewByte(CInt(longChunkSize) + 100) As Byte
                    Dim intDataLen As Integer = 0
                    ' FileShare.ReadWrite lets the file open even while another process still has
                    ' it open for writing.
                    Dim FreadMp4 As Stream = File.Open(Prop.CurrentQueueItem.MP4FnP(subNewQuality), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim longOverallRead As Long = 0
                    Dim dtStart As DateTime = Date.Now  'For upload rate
                    Using FreadMp4
                    Do
                        ' Read may return fewer bytes than requested. A return of 0 means end of
                        ' file, so an empty file sends no request at all and never reaches the
                        ' progress division.
                        intDataLen = FreadMp4.Read(subNewByte, 0, CInt(longChunkSize))
                        longOverallRead += intDataLen
                        If intDataLen = 0 Then Exit Do
                        ' Every occurrence of the marker is replaced with the current UTC file
                        ' time. Because the result is stored back into the same string, a marker
                        ' replaced in one pass is no longer present in the next.
                        strNewHTTPPostData = strNewHTTPPostData.Replace(StringResolver.drc(81803), Date.Now.ToFileTimeUtc.ToString)

                        ' Position reaching Length means this chunk is the last one, and its
                        ' address alone gets the extra suffix.
                        If (FreadMp4.Length - FreadMp4.Position) <= 0 Then
                            strNewHTTPPostData = String.Concat(strNewHTTPPostData, StringResolver.drc(81818))
                        End If

                        ' This sets a process-wide setting, and it is reapplied before every chunk
                        ' request.
                        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                        'Use temp var for better debug
                        Dim objTempHttpWebRequest As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create(strNewHTTPPostData), System.Net.HttpWebRequest)

                        objTempHttpWebRequest.Timeout = IntConstants.dqv(35020)
                        objTempHttpWebRequest.ReadWriteTimeout = IntConstants.dqv(35024)
                        ' HTTP/1.0 with KeepAlive off opens a new connection for every chunk.
                        objTempHttpWebRequest.ProtocolVersion = HttpVersion.Version10
                        objTempHttpWebRequest.KeepAlive = False
                        objTempHttpWebRequest.UserAgent = StringResolver.drc(12369)
                        ' With write buffering off, ContentLength must be set before
                        ' GetRequestStream. Otherwise the request cannot send a body of unknown
                        ' length.
                        objTempHttpWebRequest.AllowWriteStreamBuffering = False
                        objTempHttpWebRequest.Method = StringResolver.drc(80000)
                        objTempHttpWebRequest.ContentLength = intDataLen
                        objTempHttpWebRequest.ContentType = StringResolver.drc(81829)
                        objTempHttpWebRequest.Credentials = CredentialCache.DefaultCredentials

                        Dim objTempHttpStream As System.IO.Stream = objTempHttpWebRequest.GetRequestStream
                        objTempHttpStream.Write(subNewByte, 0, intDataLen)
                        ' The request stream must be closed before GetResponse, which completes
                        ' the send.
                        objTempHttpStream.Close()

                        ' For the last chunk, the status changes before the response is awaited,
                        ' because the request has already been written.
                        If (FreadMp4.Length - FreadMp4.Position) <= 0 Then
                            Prop.CurrentQueueItem.Status = String.Concat(StringResolver.drc(81878), If(boolAudio, String.Concat(StringResolver.drc(81707), CStr(subNewQuality + 1), StringResolver.drc(81722)), ""))
                        End If

                        Dim strLastUploadResponse As String
                        ' GetResponse throws a WebException for error HTTP statuses. That
                        ' exception reaches the outer catch and ends the whole item.
                        Using objCurrentHttpResponse As System.Net.HttpWebResponse = CType(objTempHttpWebRequest.GetResponse, System.Net.HttpWebResponse)
                            strLastUploadResponse = getStreamReader(objCurrentHttpResponse.GetResponseStream).ReadToEnd()
                            objCurrentHttpResponse.Close()
                            Prop.CurrentQueueItem.Status = strLastUploadResponse
                            subLog(String.Concat(strNewHTTPPostData, StringResolver.drc(15300), CStr(intDataLen), StringResolver.drc(81913), CStr(longOverallRead), StringResolver.drc(7821), CStr(FreadMp4.Length), StringResolver.drc(81940), strLastUploadResponse))

                            ' A chunk counts as accepted only when the body equals the success
                            ' text exactly.
                            If strLastUploadResponse = StringResolver.drc(24186) Then

                                ' Progress is the bytes read so far over the file size, scaled by
                                ' a constant. For example, 3,000,000 of 12,000,000 bytes gives
                                ' 0.25 times that constant.
                                Prop.CurrentQueueItem.UploadProgress = CInt(CDbl(longOverallRead) / CDbl(longFileSize) * IntConstants.dqy(35092))

                                If (FreadMp4.Length - FreadMp4.Position) > 0 Then 'If not last chunk, else handeld in main thread
                                    Prop.CurrentQueueItem.Status = String.Concat(indBasics.GetHumanReadableMemory(longOverallRead, ""), StringResolver.drc(7821), indBasics.GetHumanReadableMemory(longFileSize, ""), StringResolver.drc(81949), If(boolAudio, String.Concat(StringResolver.drc(81707), CStr(subNewQuality + 1), StringResolver.drc(81722)), ""))
                                End If

                            Else
                                ' The rewrites below affect only the logged text. Status keeps the
                                ' raw answer assigned above.
                                If strLastUploadResponse = "" Then
                                    strLastUploadResponse = StringResolver.drc(81968)
                                End If
                                ' The answer is decoded with GetBase64UTF8StringDecoded and
                                ' checked for the same marker that subPublishStart's summary uses
                                ' to detect errors. The prefix is added only when that marker is
                                ' absent.
                                If Not indBasics.GetBase64UTF8StringDecoded(strLastUploadResponse).ToLower.Contains(StringResolver.drc(80508)) Then
                                    strLastUploadResponse = String.Concat(StringResolver.drc(82047), strLastUploadResponse)
                                End If
                                subLog(strLastUploadResponse)
                                ' Exit Do leaves the Using block, which disposes the response. The
                                ' flag then ends the quality loop, so later quality files are not
                                ' sent.
                                boolFileError = True
                                Exit Do
                            End If

                            objCurrentHttpResponse.Close()
                        End Using
                        ' This pause blocks the calling thread between chunk requests for a
                        ' constant number of milliseconds.
                        Threading.Thread.Sleep(CInt(IntConstants.dqy(35140)))

                        ' ReDim allocates a new zero-filled buffer of the same size for the next
                        ' chunk.
                        ReDim subNewByte(CInt(longChunkSize) + 100)
                    Loop
                    FreadMp4.Close()
                    FreadMp4.Dispose()
                    End Using
                    ' The log records the elapsed milliseconds for this file and its quality
                    ' index, with separate texts for the failure and success cases.
                    If boolFileError Then
                        subLog(String.Concat(StringResolver.drc(82080), CStr(Date.Now.Subtract(dtStart).TotalMilliseconds), StringResolver.drc(82141), CStr(subNewQuality)))
                        Exit For
                    End If
                    subLog(String.Concat(StringResolver.drc(82166), CStr(Date.Now.Subtract(dtStart).TotalMilliseconds), StringResolver.drc(82141), CStr(subNewQuality)))
                End If
            Next

        Catch ex As Exception
            ' Once stop has been requested, exceptions are neither logged nor written into Status.
            If Not globBoolPublishStopClicked Then
                Prop.CurrentQueueItem.Status = String.Concat(StringResolver.drc(82217), indBasics.ExtractExceptionMessage(ex))
                subLogErr(ex, "")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the data of an item before upload and reads its access token.
    ''' </summary>
    ''' <returns>The success text if no error, else error message</returns>
    Private Function PrepareUploadFile(ByVal strPMSfilePath As String, Optional ByRef strAccessToken As String = "", Optional ByRef dtTokenExpires As Date = Nothing) As String

        ' Every Exit Try below jumps to the single log line after End Try, so each call logs once
        ' with its path, result and step timings. The ByRef token is set before the expiry check,
        ' so a failing call can still return a token. The expiry date is set only on the fully
        ' successful path.
        Dim dtStart As Date = Date.Now()
        Dim strNextStatus As String = ""
        Dim strErrorMsg As String = ""
        Try

            ' getEvnerenCurrentData makes the path absolute against the current directory. An
            ' invalid path throws into the outer catch.
            Dim strCurrentDataEvneren As String = getEvnerenCurrentData(strPMSfilePath)
            If Not indBasics.funcFileExists(strCurrentDataEvneren) Then
                strErrorMsg = StringResolver.drc(82274)
                Exit Try
            End If

            Dim strData As String = ""
            ' A read failure records its message but does not exit. Because strData stays empty,
            ' the empty-data check below then replaces that message.
            Try
                strData = My.Computer.FileSystem.ReadAllText(strCurrentDataEvneren, System.Text.Encoding.UTF8)
            Catch exCh As Exception
                strErrorMsg = String.Concat(StringResolver.drc(82313), indBasics.ExtractExceptionMessage(exCh))
            End Try

            ' Elapsed milliseconds are appended after each stage, so the log shows where the time
            ' went.
            strNextStatus = String.Concat(strNextStatus, StringResolver.drc(5623), Date.Now.Subtract(dtStart).TotalMilliseconds.ToString(StringResolver.drc(7771)), StringResolver.drc(7719))

            If strData = "" Then
                strErrorMsg = StringResolver.drc(82368)
                Exit Try
            End If

            ' Mid counts from 1 and returns an empty string when the start is past the end, so
            ' data too short to reach the start offset ends here.
            strData = Mid(strData, IntConstants.dqv(35164))
            If strData = "" Then
                strErrorMsg = StringResolver.drc(82407)
                Exit Try
            End If

            ' CStr turns a Nothing value into an empty string, so a missing key fails the empty
            ' check instead of throwing.
            Dim strFileName As String = CStr(JsonValueReader.GetValue(strData, StringResolver.drc(82446)))
            If strFileName = "" Then
                strErrorMsg = StringResolver.drc(82459)
                Exit Try
            End If

            ' The name stored in the data must match the data file's own name, compared
            ' case-insensitively.
            If strFileName.ToLower <> IO.Path.GetFileName(strCurrentDataEvneren).ToLower Then
                strErrorMsg = StringResolver.drc(82502)
                Exit Try
            End If

            ' The MP4 path is the data path plus a suffix. RefreshEncodingQueue builds the MP4
            ' column from the same suffix.
            Dim strMP4File As String = String.Concat(strCurrentDataEvneren, StringResolver.drc(6820))
            If Not indBasics.funcFileExists(strMP4File) Then
                strErrorMsg = StringResolver.drc(82545)
                Exit Try
            End If

            Dim strMP4Hash As String = CStr(JsonValueReader.GetValue(strData, StringResolver.drc(82614)))
            If strMP4Hash = "" Then
                strErrorMsg = StringResolver.drc(82629)
                Exit Try
            End If

            ' The subtitle hash is optional. If it is set but the subtitle file is absent, the
            ' problem is logged and the subtitle check is skipped.
            Dim strSubtitleHash As String = CStr(JsonValueReader.GetValue(strData, StringResolver.drc(82672)))
            Dim strSubtitleFile As String = ""
            If strSubtitleHash <> "" Then
                strSubtitleFile = String.Concat(strCurrentDataEvneren, StringResolver.drc(82687))
                If Not indBasics.funcFileExists(strSubtitleFile) Then
                    subLogErr(New Exception(String.Concat(StringResolver.drc(82702), IO.Path.GetFileName(strMP4File), StringResolver.drc(82751))), "")
                    strSubtitleFile = ""
                End If
            End If

            strNextStatus = String.Concat(strNextStatus, StringResolver.drc(5565), Date.Now.Subtract(dtStart).TotalMilliseconds.ToString(StringResolver.drc(7771)), StringResolver.drc(7719))

            ' The MP4 is rejected when its getBase64string value differs from the stored hash.
            If indBasics.getBase64string(strMP4File) <> strMP4Hash Then
                strErrorMsg = StringResolver.drc(82780)
                Exit Try
            End If

            strNextStatus = String.Concat(strNextStatus, StringResolver.drc(5568), Date.Now.Subtract(dtStart).TotalMilliseconds.ToString(StringResolver.drc(7771)), StringResolver.drc(7719))

            If strSubtitleFile <> "" Then
                If indBasics.getBase64string(strSubtitleFile) <> strSubtitleHash Then
                    strErrorMsg = StringResolver.drc(82827)
                    Exit Try
                End If
            End If

            strNextStatus = String.Concat(strNextStatus, StringResolver.drc(82874), Date.Now.Subtract(dtStart).TotalMilliseconds.ToString(StringResolver.drc(7771)), StringResolver.drc(7719))

            ' The token is trimmed and then passed through TextRemover before being handed back to
            ' the caller.
            strAccessToken = TextRemover.RemoveAll(Trim(CStr(JsonValueReader.GetValue(strData, StringResolver.drc(82877)))), StringResolver.drc(62760), IntConstants.dqv(35200))
            ' The expiry must be numeric. CLng rounds any fraction, and New Date(Long) reads the
            ' value as ticks. Ticks outside the Date range throw into the outer catch.
            If Not IsNumeric(JsonValueReader.GetValue(strData, StringResolver.drc(82888)).ToString) Then
                strErrorMsg = StringResolver.drc(82903)
                Exit Try
            End If

            dtTokenExpires = New Date(CLng(JsonValueReader.GetValue(strData, StringResolver.drc(82888)).ToString))
            ' The success text is assigned only after every check has passed. Any earlier exit
            ' leaves the error message in place.
            strErrorMsg = StringResolver.drc(24186)
            strNextStatus = String.Concat(strNextStatus, StringResolver.drc(82946), Date.Now.Subtract(dtStart).TotalMilliseconds.ToString(StringResolver.drc(7771)))
        Catch ex As Exception
            strErrorMsg = String.Concat(StringResolver.drc(82949), indBasics.ExtractExceptionMessage(ex))
            subLogErr(ex, "")
        End Try

        subLog(String.Concat(StringResolver.drc(82974), strPMSfilePath, StringResolver.drc(15300), strErrorMsg, StringResolver.drc(7928), strNextStatus, StringResolver.drc(1461)))

        Return strErrorMsg
    End Function

    ''' <summary>
    ''' Each call appends a new row, so refreshing requires clearing the grid first. When the check
    ''' succeeds, the selection box is assigned its value only if no previous MP4 name is given or
    ''' the file names match case-insensitively.
    ''' </summary>
    Private Sub UpdateGridRow(ByVal strCheckResult As String, ByVal strAccessToken As String, ByVal dtTokenExpires As Date, ByVal strDataFile As String, ByVal strMP4File As String, ByVal strAudioFile As String, ByVal strLastMP4File As String)
        Try
            Dim objRow As DataGridViewRow = dgvListView.Rows(dgvListView.Rows.Add())
            Dim strStatus As String = StringResolver.drc(82993)
            If strCheckResult = StringResolver.drc(24186) Then
                objRow.Cells(colSelect.Index).ReadOnly = IntConstants.dqv(35240) <> 0
                If strLastMP4File = "" OrElse IO.Path.GetFileName(strMP4File).ToLower = IO.Path.GetFileName(strLastMP4File).ToLower Then
                    TryCast(objRow.Cells(colSelect.Index), DataGridViewCheckBoxCell).Value = IntConstants.dqv(35252) <> 0
                End If
            Else
                ' Failed rows show the check result after a prefix, and their selection cell gets
                ' fixed value and read-only settings.
                strStatus = String.Concat(StringResolver.drc(83008), strCheckResult)
                TryCast(objRow.Cells(colSelect.Index), DataGridViewCheckBoxCell).Value = IntConstants.dqv(35256) <> 0
                objRow.Cells(colSelect.Index).ReadOnly = IntConstants.dqv(35260) <> 0
            End If
            objRow.Cells(colStatus.Index).Value = strStatus
            objRow.Cells(colToken.Index).Value = strAccessToken
            ' A default Date from a failed check is still formatted and shown.
            objRow.Cells(colTokenExpires.Index).Value = dtTokenExpires.ToString(StringResolver.drc(83025))
            objRow.Cells(colMoveProgress.Index).Value = StringResolver.drc(83056)
            objRow.Cells(colUploadProgress.Index).Value = StringResolver.drc(7705)
            objRow.Cells(colDataFile.Index).Value = strDataFile
            objRow.Cells(colMP4File.Index).Value = strMP4File
            objRow.Cells(colAudioFile.Index).Value = strAudioFile
            SetGridCell(objRow, colView.Index, CreateTextCell(StringResolver.drc(83061)))
            objRow.Cells(colView.Index).ReadOnly = IntConstants.dqv(35264) <> 0
            SetGridCell(objRow, colDelete.Index, CreateTextCell(StringResolver.drc(28479)))
            objRow.Cells(colDelete.Index).ReadOnly = IntConstants.dqv(35268) <> 0
            objRow.Cells(colInfo.Index).Value = StringResolver.drc(83084)
            ' Both sides are lowercased, so the marker test ignores case. The link column becomes
            ' a clickable link cell only when one of the two markers appears in the status.
            If strStatus.ToLower.Contains(LCase(StringResolver.drc(83097))) OrElse strStatus.ToLower.Contains(LCase(StringResolver.drc(83108))) Then
                SetGridCell(objRow, colLink.Index, CreateLinkCell(StringResolver.drc(83121)))
                objRow.Cells(colLink.Index).ReadOnly = IntConstants.dqv(35272) <> 0
            Else
                SetGridCell(objRow, colLink.Index, CreateTextCell(StringResolver.drc(83121)))
                objRow.Cells(colLink.Index).ReadOnly = IntConstants.dqv(35276) <> 0
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Setup and teardown surround the run. Everything after End Try runs on every path, including
    ''' Exit Try and exceptions, so the caption, grid state and close message are always restored.
    ''' </summary>
    Public Sub subPublishStart(ByVal boolAutoPublishing As Boolean)
        Try
            ' This resets the stop flag before any item runs, so an earlier stop request does not
            ' end the new run.
            globBoolPublishStopClicked = IntConstants.dqv(35288) <> 0
            btnPublish.Text = StringResolver.drc(62785)
            btnPublish.Refresh()
            ParentWindow.PreventCloseMessage = StringResolver.drc(83157)
            dgvListView.Enabled = IntConstants.dqv(35292) <> 0
            Dim lstRows As New List(Of DataGridViewRow)
            Dim strMsgError As String
            Dim strMsgInfo As String

            For Each objRow As DataGridViewRow In dgvListView.Rows
                If objRow.Cells(colSelect.Index) IsNot Nothing Then
                    ' Only rows whose selection value matches the constant are queued. A cell that
                    ' is not a checkbox makes TryCast return Nothing, which throws into the catch.
                    If TryCast(objRow.Cells(colSelect.Index), DataGridViewCheckBoxCell).Value = (IntConstants.dqv(35296) <> 0) Then
                        lstRows.Add(objRow)
                        objRow.Selected = IntConstants.dqv(35304) <> 0
                        ' Prop.CurrentQueueItem is replaced for each row, so only one item is
                        ' current at a time. ProcessQueueItem works on whatever object it holds.
                        Prop.CurrentQueueItem = New QueueItem
                        Prop.CurrentQueueItem.DataFileFnP = CStr(objRow.Cells(colDataFile.Index).Value)
                        Prop.CurrentQueueItem.MP4FnP(Quality.QualityHeight540p) = CStr(objRow.Cells(colMP4File.Index).Value)
                        Prop.CurrentQueueItem.MP4FnP(Quality.EncodingOnlyAudio) = CStr(objRow.Cells(colAudioFile.Index).Value)
                        Prop.CurrentQueueItem.GridRow = objRow
                        Prop.CurrentQueueItem.StatusCell = CType(objRow.Cells(colStatus.Index), DataGridViewTextBoxCell)
                        Prop.CurrentQueueItem.MoveProgressCell = CType(objRow.Cells(colMoveProgress.Index), DataGridViewTextBoxCell)
                        Prop.CurrentQueueItem.StatusCell.Value = StringResolver.drc(83274)
                        ' A False result marks this row and stops the run, leaving the remaining
                        ' checked rows untouched.
                        If Not ProcessQueueItem() Then
                            Prop.CurrentQueueItem.StatusCell.Value = StringResolver.drc(83291)
                            Exit For
                        End If
                        If globBoolPublishStopClicked Then
                            Exit For
                        End If
                    End If
                End If
            Next

            ' A stop request, or finding no checked rows, shows its own message and skips the
            ' summary scan below.
            If globBoolPublishStopClicked Then
                ShowMessageBox(StringResolver.drc(83408), CType(IntConstants.dqv(35316), MessageBoxButtons), CType(IntConstants.dqv(35320), MessageBoxIcon), IntConstants.dqv(35324) <> 0)
                Exit Try
            End If

            If lstRows.Count = 0 Then
                ShowMessageBox(StringResolver.drc(83445), CType(IntConstants.dqv(35328), MessageBoxButtons), CType(IntConstants.dqv(35332), MessageBoxIcon), IntConstants.dqv(35336) <> 0)
                Exit Try
            End If

            strMsgError = ""
            strMsgInfo = ""
            For Each objRow As DataGridViewRow In lstRows
                ' Each queued row's final status is scanned. Any row with the error marker sets
                ' the error message, which takes priority over the info message when the dialog is
                ' chosen.
                If TextRemover.RemoveAll(objRow.Cells(colStatus.Index).Value.ToString, "", IntConstants.dqv(35340)).ToLower.Contains(StringResolver.drc(80508)) Then
                    If globBoolScheduleActive Then
                        subScheduleLog(StringResolver.drc(83508))
                    End If
                    strMsgError = StringResolver.drc(83579)
                ElseIf TextRemover.RemoveAll(objRow.Cells(colStatus.Index).Value.ToString, "", IntConstants.dqv(35344)).ToLower.StartsWith(StringResolver.drc(83747)) Then
                    strMsgInfo = StringResolver.drc(83764)
                End If
            Next

            ' Automatic runs show no summary dialog, although schedule logging above still
            ' happens.
            If Not boolAutoPublishing Then
                If strMsgError <> "" Then
                    ShowMessageBox(strMsgError, CType(IntConstants.dqv(35352), MessageBoxButtons), CType(IntConstants.dqv(35356), MessageBoxIcon), IntConstants.dqv(35360) <> 0)
                Else
                    ShowMessageBox(String.Concat(StringResolver.drc(83984), strMsgInfo), CType(IntConstants.dqv(35364), MessageBoxButtons), CType(IntConstants.dqv(35368), MessageBoxIcon), IntConstants.dqv(35372) <> 0)
                End If
            End If
        Catch ex As Exception
            subLogErr(ex, "")
            ShowMessageBox(String.Concat(StringResolver.drc(84023), indBasics.ExtractExceptionMessage(ex)), CType(IntConstants.dqv(35376), MessageBoxButtons), CType(IntConstants.dqv(35380), MessageBoxIcon), IntConstants.dqv(35384) <> 0)
        End Try

        ParentWindow.PreventCloseMessage = ""
        btnPublish.Text = StringResolver.drc(48895)
        btnPublish.Enabled = IntConstants.dqv(35388) <> 0
        dgvListView.Enabled = IntConstants.dqv(35392) <> 0
        ' Only automatic runs change the window's visibility at the end.
        If boolAutoPublishing Then
            ParentWindow.Visible = IntConstants.dqv(35396) <> 0
        End If
    End Sub

#End Region

#Region "Queue helpers"

    ''' <summary>
    ''' Set while publishing runs; it tells why the window should stay open.
    ''' </summary>
    Friend PreventCloseMessage As String = ""

    ''' <summary>
    ''' The property returns this form, so PreventCloseMessage is set on the form itself.
    ''' </summary>
    Private ReadOnly Property ParentWindow As frmMain
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The reader uses StreamReader's default UTF-8 encoding with byte-order-mark detection.
    ''' </summary>
    Private Function getStreamReader(ByVal objStream As Stream) As StreamReader
        Return New StreamReader(objStream)
    End Function

    Private Function getEvnerenCurrentData(ByVal strDataFnP As String) As String
        Return Path.GetFullPath(strDataFnP)
    End Function

    ''' <summary>
    ''' Tells the server a new upload begins, so it drops this encoder's unfinished parts. Returns the
    ''' success text or what the server answered instead.
    ''' </summary>
    Private Function funcPublishGetLastUploadURL(ByVal strServerUrl As String) As String
        Try
            Using wc As New WebClient()
                Return wc.DownloadString(strServerUrl & "LastUpload.aspx?EncoderKey=" & Uri.EscapeDataString(Prop.EncoderKey))
            End Using
        Catch ex As Exception
            Return indBasics.ExtractExceptionMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills the queue grid with the data files waiting in the publishing folder, each checked as
    ''' the upload will check it.
    ''' </summary>
    Private Sub RefreshEncodingQueue()
        ' The grid is cleared first because UpdateGridRow only appends. If the publish folder is
        ' missing, the grid stays empty.
        dgvListView.Rows.Clear()
        If Not Directory.Exists(FileNames.PublishFolder) Then Exit Sub
        For Each strData As String In Directory.GetFiles(FileNames.PublishFolder)
            ' Only files whose whole name is numeric are listed. For example, 12345 qualifies
            ' while 12345.json does not.
            If Not IsNumeric(Path.GetFileName(strData)) Then Continue For
            Dim strToken As String = ""
            Dim dtExpires As Date
            Dim strResult As String = PrepareUploadFile(strData, strToken, dtExpires)
            ' The audio file and previous MP4 are passed as empty strings, so every row whose
            ' check succeeds is assigned the checked value.
            UpdateGridRow(strResult, strToken, dtExpires, strData, strData & StringResolver.drc(6820), "", "")
        Next
    End Sub

    ''' <summary>
    ''' The click is forwarded unchanged to OnRefreshRequested.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs)
        OnRefreshRequested(sender, e)
    End Sub

#End Region

End Class
