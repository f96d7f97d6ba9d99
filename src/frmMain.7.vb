Imports AForge.Video.DirectShow
Imports CoreAudioApi
Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the audio source list from Core Audio endpoints, then merges in DirectShow audio
    ''' capture filters, and reselects the earlier choice. Any exception leaves the list partly
    ''' filled.
    ''' </summary>
    Private Sub BuildDeviceList()
        Try
            'GET LAST AUDIO SOURCE SELECTED
            Dim selectedAudioSource As String = SingletonHolder246.ihy(ComboTextReader.fmh(InstanceHolder4362.kzv(Me), ""))

            'GET DEVICE LIST
            Dim deviceList As List(Of String) = SingletonHolder277.iph()
            Singleton230.nvr(FilePathResolver.kzz(InstanceHolder4362.kzv(Me)))

            'LOAD AUDIO INPUT DEVICES
            Dim audioDevices As MMDeviceCollection = InstanceHolder3852.ktt(InstanceHolder2812.khl(), CType(IntConstants.dqv(29296), EDataFlow), CType(IntConstants.dqv(29300), EDeviceState))
            For deviceIndex As Integer = IntConstants.dqv(29308) To InstanceHolder2292.kbh(audioDevices) - IntConstants.dqv(29304) Step IntConstants.dqv(29392)
                Dim deviceState As EDeviceState = pn.gbg(vo.gnn(audioDevices, deviceIndex))
                IntConstants.dqv(29312)
                Dim itemText As String = StringResolver.drc(58415)
                itemText = SingletonHolder366.jkh(itemText, InstanceHolder208.hye(vo.gnn(audioDevices, deviceIndex)), StringResolver.drc(58466))
                Select Case CInt(InstanceHolder0212.jcz(vo.gnn(audioDevices, deviceIndex)))
                    Case IntConstants.dqv(29316)
                        itemText = StringConcatOp.oar(itemText, StringResolver.drc(58487))
                    Case IntConstants.dqv(29320)
                        itemText = StringConcatOp.oar(itemText, StringResolver.drc(58496))
                    Case IntConstants.dqv(29324)
                        itemText = StringConcatOp.oar(itemText, StringResolver.drc(58513))
                    Case IntConstants.dqv(29328)
                        itemText = StringConcatOp.oar(itemText, StringResolver.drc(58554))
                    Case Else
                        itemText = StringConcatOp.oar(itemText, StringResolver.drc(58569))
                End Select
                itemText = StringConcatOp.oar(itemText, StringResolver.drc(1461))
                Dim micName As String = ""
                ' Looks for the first channel whose text matches the device text plus a fixed
                ' suffix. A channel that throws is skipped and the search continues.
                For channelIndex As Integer = IntConstants.dqv(29336) To InstanceHolder104.hmc(sn.ghj(vo.gnn(audioDevices, deviceIndex))) - IntConstants.dqv(29332) Step IntConstants.dqv(29340)
                    Try
                        If LabelTextMatcher.nyv(SingletonHolder082.gvf(SingletonHolder322.izx(ml.fva(InstanceHolder4323.mul(sn.ghj(vo.gnn(audioDevices, deviceIndex)), channelIndex)))), StringConcatOp.oar(SingletonHolder082.gvf(StringNormalizer.nyd(InstanceHolder208.hye(vo.gnn(audioDevices, deviceIndex)))), StringResolver.drc(6891))) Then
                            micName = SingletonHolder246.ihy(ml.fva(InstanceHolder4323.mul(sn.ghj(vo.gnn(audioDevices, deviceIndex)), channelIndex)))
                            itemText = StringJoiner.nwx(itemText, StringResolver.drc(58604), Singleton395.fqi(channelIndex), StringResolver.drc(58629))
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next

                ' When no channel matched, the channel at a fixed index is tried next. An empty
                ' result there leaves micName empty for the next fallback.
                If Global.App.Instances.StringComparer.mpm(micName, "", IntConstants.dqv(29344) <> 0) = 0 Then
                    Try
                        itemText = StringConcatOp.oar(itemText, StringResolver.drc(58676))
                        Dim channelName As String = SingletonHolder419.jwo(ml.fva(InstanceHolder4323.mul(sn.ghj(vo.gnn(audioDevices, deviceIndex)), IntConstants.dqv(29348))))
                        If Global.App.Instances.StringComparer.mpm(channelName, "", IntConstants.dqv(29352) <> 0) = 0 Then
                            itemText = StringConcatOp.oar(itemText, StringResolver.drc(58767))
                        Else
                            micName = StringJoiner.nwx(InstanceHolder208.hye(vo.gnn(audioDevices, deviceIndex)), StringResolver.drc(6891), channelName, StringResolver.drc(6896))
                            itemText = StringConcatOp.oar(itemText, StringResolver.drc(58850))
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' This is the last fallback, and it is built from the device text alone.
                If Global.App.Instances.StringComparer.mpm(micName, "", IntConstants.dqv(29356) <> 0) = 0 Then
                    micName = SingletonHolder246.ihy(SingletonHolder100.gzl(InstanceHolder208.hye(vo.gnn(audioDevices, deviceIndex)), StringResolver.drc(58913), IntConstants.dqv(29360)))
                    itemText = StringConcatOp.oar(itemText, StringResolver.drc(58938))
                End If

                ' One specific name is replaced by a fixed name before the entry is stored.
                If LabelTextMatcher.nyv(SingletonHolder082.gvf(micName), StringResolver.drc(58991)) Then
                    micName = StringResolver.drc(59008)
                    itemText = StringConcatOp.oar(itemText, StringResolver.drc(59057))
                End If

                ' Each entry is a name and an id joined by the separator from
                ' StringResolver.drc(59100). Later code takes entries apart with the same
                ' separator, so both parts must not contain it.
                ListAppender.lti(deviceList, SingletonHolder366.jkh(micName, StringResolver.drc(59100), bpm.kcz(InstanceHolder156.hse(vo.gnn(audioDevices, deviceIndex)))))
                ' itemText and these parts only feed the log, never the list.
                Dim logParts As String() = New String(IntConstants.dqv(29364) - 1) {}
                logParts(IntConstants.dqv(29368)) = itemText
                logParts(IntConstants.dqv(29372)) = StringResolver.drc(59107)
                logParts(IntConstants.dqv(29376)) = micName
                logParts(IntConstants.dqv(29380)) = StringResolver.drc(6891)
                logParts(IntConstants.dqv(29384)) = bpm.kcz(InstanceHolder156.hse(vo.gnn(audioDevices, deviceIndex)))
                logParts(IntConstants.dqv(29388)) = StringResolver.drc(6896)
                SingletonHolder225.ida(SingletonHolder090.gxb(logParts))
            Next

            'LOAD DIRECTSHOW AUDIO CAPTURE FILTERS
            For Each filter As FilterInfo In abn.gzp(FilterCategory.AudioInputDevice)
                Dim filterText As String = SingletonHolder366.jkh(StringResolver.drc(59140), gi.fiv(filter), StringResolver.drc(15300))
                Dim filterName As String = gi.fiv(filter)
                Dim found As Boolean = (IntConstants.dqv(29396) And &HFF) <> 0
                For entryIndex As Integer = IntConstants.dqv(29404) To SingletonHolder075.gtp(deviceList) - IntConstants.dqv(29400) Step IntConstants.dqv(29452)
                    Dim entry As String = InstanceHolder1772.jvb(deviceList, entryIndex)
                    ' Matches when either name contains the other after normalizing, so a short
                    ' name can pair with a longer one. Only the first matching entry is changed.
                    If StringMatcher.oal(StringNormalizer.nyd(entry), StringNormalizer.nyd(filterName)) OrElse StringMatcher.oal(StringNormalizer.nyd(filterName), StringNormalizer.nyd(entry)) Then
                        filterText = StringConcatOp.oar(filterText, StringResolver.drc(59167))
                        Dim pairedName As String = SingletonHolder406.jtn(entry, StringResolver.drc(59100))(IntConstants.dqv(29408))
                        If Global.App.Instances.StringComparer.mpm(filterName, pairedName, IntConstants.dqv(29412) <> 0) <> 0 Then
                            Dim textParts As String() = New String(IntConstants.dqv(29416) - 1) {}
                            textParts(IntConstants.dqv(29420)) = filterText
                            textParts(IntConstants.dqv(29424)) = StringResolver.drc(59210)
                            textParts(IntConstants.dqv(29428)) = pairedName
                            textParts(IntConstants.dqv(29432)) = StringResolver.drc(59263)
                            textParts(IntConstants.dqv(29436)) = filterName
                            textParts(IntConstants.dqv(29440)) = StringResolver.drc(59296)
                            filterText = SingletonHolder090.gxb(textParts)
                        Else
                            filterText = StringConcatOp.oar(filterText, StringResolver.drc(24186))
                        End If
                        ' Keeps the entry's id and replaces its name with the DirectShow filter
                        ' name. Because endpoints are loaded first, the filter name wins.
                        InstanceHolder260.iei(deviceList, entryIndex, SingletonHolder366.jkh(filterName, StringResolver.drc(59100), SingletonHolder406.jtn(entry, StringResolver.drc(59100))(IntConstants.dqv(29444))))
                        found = (IntConstants.dqv(29448) And &HFF) <> 0
                        Exit For
                    End If
                Next
                ' A filter with no matching endpoint is added with its own moniker string as the
                ' id.
                If Not found Then
                    ListAppender.lti(deviceList, SingletonHolder366.jkh(filterName, StringResolver.drc(59100), bpm.kcz(InstanceHolder312.ikm(filter))))
                    filterText = StringConcatOp.oar(filterText, StringResolver.drc(59301))
                End If
                SingletonHolder225.ida(StringJoiner.nwx(filterText, StringResolver.drc(6891), bpm.kcz(InstanceHolder312.ikm(filter)), StringResolver.drc(6896)))
            Next

            'POPULATE DEVICES COMBOBOX
            If SingletonHolder075.gtp(deviceList) = 0 Then
                InstanceHolder0732.jjb(FilePathResolver.kzz(InstanceHolder4362.kzv(Me)), IntConstants.dqv(29456), InstanceHolder052.hfw(StringResolver.drc(59334), StringResolver.drc(58406), Nothing, Nothing))
                SingletonHolder101.gzr(InstanceHolder4362.kzv(Me), IntConstants.dqv(29460))
            Else
                ' Applied to the whole list before any item is added, so the combo order follows
                ' its result.
                InstanceHolder3332.knn(deviceList)
                For Each deviceEntry As String In deviceList
                    Dim sourceName As String = SingletonHolder406.jtn(deviceEntry, StringResolver.drc(59100))(IntConstants.dqv(29464))
                    Dim sourceId As String = SingletonHolder406.jtn(deviceEntry, StringResolver.drc(59100))(IntConstants.dqv(29468))
                    Dim itemIndex As Integer = RegistryValueWriter.gtn(FilePathResolver.kzz(InstanceHolder4362.kzv(Me)), InstanceHolder052.hfw(sourceName, sourceId, Nothing, Nothing))
                    ' Reselects the earlier source by id. The index is taken from the current item
                    ' count, so it refers to an item already added in this pass.
                    If Global.App.Instances.StringComparer.mpm(selectedAudioSource, "", IntConstants.dqv(29472) <> 0) <> 0 Then
                        If Global.App.Instances.StringComparer.mpm(selectedAudioSource, sourceId, IntConstants.dqv(29476) <> 0) = 0 Then
                            SingletonHolder101.gzr(InstanceHolder4362.kzv(Me), SingletonHolder257.iko(FilePathResolver.kzz(InstanceHolder4362.kzv(Me))) - IntConstants.dqv(29480))
                        End If
                    End If
                Next
                ' When no earlier choice was matched, the item at a fixed index is selected.
                If SingletonHolder361.jjd(InstanceHolder4362.kzv(Me)) Is Nothing Then
                    InstanceHolder1252.jpb(InstanceHolder4362.kzv(Me), SingletonHolder322.izx(SingletonHolder387.jpd(FilePathResolver.kzz(InstanceHolder4362.kzv(Me)), IntConstants.dqv(29484))))
                End If
                InstanceHolder0732.jjb(FilePathResolver.kzz(InstanceHolder4362.kzv(Me)), IntConstants.dqv(29488), InstanceHolder052.hfw(StringResolver.drc(59395), StringResolver.drc(58406), Nothing, Nothing))
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the settings page of the device chosen in the combo that raised the event. A sender
    ''' other than the two combos keeps the text of the first combo.
    ''' </summary>
    Private Sub SelectCaptureDevice(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'GET SELECTED DEVICE NAME
            Dim deviceName As String = SingletonHolder246.ihy(ComboTextReader.fmh(fa.fgf(Me), ""))
            If sender Is InstanceHolder3713.mnm(Me) Then
                deviceName = SingletonHolder246.ihy(ComboTextReader.fmh(InstanceHolder3753.mny(Me), ""))
            ElseIf sender Is InstanceHolder3133.mgs(Me) Then
                deviceName = SingletonHolder246.ihy(ComboTextReader.fmh(InstanceHolder4362.kzv(Me), ""))
            End If
            Dim separators As Char() = New Char(IntConstants.dqv(29492) - 1) {}
            separators(IntConstants.dqv(29496)) = ChrW(IntConstants.dqv(29500))
            ' The combo text is cut down only when the split gives exactly the expected number of
            ' parts. Otherwise the whole text is compared.
            Dim nameParts As String() = Singleton421.fwo(deviceName, separators)
            If nameParts.Length = IntConstants.dqv(29504) Then
                deviceName = StringReplacer.nzz(nameParts(IntConstants.dqv(29508)), StringResolver.drc(59420), "")
            End If
            Dim deviceFound As Boolean = (IntConstants.dqv(29512) And &HFF) <> 0
            Try
                ' The audio combo searches audio capture filters, and every other sender searches
                ' video capture filters.
                For Each filter As FilterInfo In abn.gzp(If(sender Is InstanceHolder3133.mgs(Me), FilterCategory.AudioInputDevice, FilterCategory.VideoInputDevice))
                    ' Compares filter monikers with the id part of the selection, and only the
                    ' first match is opened.
                    If StringMatcher.oal(StringNormalizer.nyd(InstanceHolder312.ikm(filter)), StringNormalizer.nyd(bpm.kcz(deviceName))) Then
                        deviceFound = (IntConstants.dqv(29516) And &HFF) <> 0
                        Dim captureDevice As VideoCaptureDevice = InstanceHolder3143.mgu(InstanceHolder312.ikm(filter))
                        Dim windowHandle As IntPtr = SingletonHolder275.iov(Me)
                        Singleton224.nuz(captureDevice, New IntPtr(Singleton381.fnb(windowHandle)))
                        If InstanceHolder046.hfe(captureDevice) Then
                            If Not Singleton113.nie(captureDevice) Then
                                ye.gsv(captureDevice)
                            End If
                            If Singleton113.nie(captureDevice) Then
                                windowHandle = SingletonHolder275.iov(Me)
                                InstanceHolder1643.lso(captureDevice, New IntPtr(Singleton381.fnb(windowHandle)))
                                SingletonHolder031.gjd()
                                InstanceHolder0533.lfy(captureDevice)
                                ' Waits with no time limit while the device reports it is still
                                ' running.
                                Do While Singleton113.nie(captureDevice)
                                    SingletonHolder031.gjd()
                                Loop
                            End If
                        End If
                        captureDevice = Nothing
                        Exit For
                    End If
                Next
            Catch ex As Exception
                SingletonHolder374.jmd(ex, "")
            End Try
            ' The message also shows when the search throws before a match is found.
            If Not deviceFound Then
                Dim result As DialogResult = ShowMessageBox(StringResolver.drc(59423), CType(IntConstants.dqv(29520), MessageBoxButtons), CType(IntConstants.dqv(29524), MessageBoxIcon), IntConstants.dqv(29528) <> 0)
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Ends a recording in a fixed order: wait out any stop already running, wait for the minimum
    ''' duration, check the encoder, report the live broadcast, then hand off to encoding or finish,
    ''' and reset the controls.
    ''' </summary>
    Private Sub StopRecording(ByVal stopCode As Integer, Optional ByVal skipPreviewStop As Boolean = False, Optional ByVal errorText As String = "")
        Dim keepState As Boolean
        Dim startedAt As DateTime
        Dim currentTime As DateTime
        Dim elapsed As TimeSpan
        Try
            globActiveRecording.Stopping = IntConstants.dqv(29532) <> 0
            SingletonHolder414.jvj(Me, abe.gyx())
            SingletonHolder105.hap(Singleton367.fjv(Me), InstanceHolder0672.jij(Me))
            ' Only one stop runs at a time. A second call waits here for the first, and gives up
            ' after a time limit.
            If globBoolInSubRecordStop Then
                'WAIT FOR THE RUNNING STOP TO FINISH
                startedAt = cda.lep()
                SingletonHolder225.ida(StringResolver.drc(59540))
                Dim isRunning As Boolean = ProcessFlagChecker.mma()
                Do
                    SingletonHolder031.gjd()
                    currentTime = DateTimeProvider.ngw()
                    elapsed = SingletonHolder349.jgj(currentTime, startedAt)
                    If djv.nsz(elapsed) >= IntConstants.dqy(29536) Then
                        SingletonHolder225.ida(StringConcatOp.oar(StringResolver.drc(59674), SingletonHolder231.iek(fz.fid(cs.fcb(IntConstants.dqv(29544) <> 0)), StringResolver.drc(11814), IntConstants.dqv(29548) <> 0)))
                        ' Leaving here skips every later step, including the restore at the end of
                        ' the method, so the changes made at the top stay in effect.
                        Exit Sub
                    End If
                Loop While globBoolInSubRecordStop
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
        ' The flag is written outside the Try blocks, so it is updated even when a step inside
        ' them throws.
        globBoolInSubRecordStop = IntConstants.dqv(29552) <> 0
        keepState = (IntConstants.dqv(29556) And &HFF) <> 0
        Try
            If Global.App.Instances.StringComparer.mpm(errorText, "", IntConstants.dqv(29560) <> 0) <> 0 Then
                Dim result As DialogResult = ShowMessageBox(errorText, CType(IntConstants.dqv(29564), MessageBoxButtons), CType(IntConstants.dqv(29568), MessageBoxIcon), IntConstants.dqv(29572) <> 0)
            End If
            SetOutputFile(StringResolver.drc(59808))
            InstanceHolder2402.kcp(InstanceHolder329.imm(Me), IntConstants.dqv(29576) <> 0)
            ddm.ngd(SingletonHolder137.hig(Me), IntConstants.dqv(29580) <> 0)
            InstanceHolder2402.kcp(hi.fkv(Me), IntConstants.dqv(29584) <> 0)
            SingletonHolder225.ida(StringConcatOp.oar(StringResolver.drc(59825), Singleton395.fqi(stopCode)))

            'WAIT MINIMUM RECORDING DURATION
            If globActiveRecording IsNot Nothing Then
                If InstanceHolder3083.mgc(globActiveRecording.StartTime(IntConstants.dqv(29588)), DateTime.MinValue) <> 0 Then
                    Dim elapsedSeconds As Double
                    Dim minimumSeconds As Double
                    Do
                        SingletonHolder031.gjd()
                        ' The start time is in UTC, so the clock is read in UTC too.
                        currentTime = DateTimeProvider.ngw().ToUniversalTime()
                        elapsed = SingletonHolder349.jgj(currentTime, globActiveRecording.StartTime(IntConstants.dqv(29592)))
                        elapsedSeconds = djv.nsz(elapsed)
                        minimumSeconds = IntConstants.dqy(29596)
                    Loop Until elapsedSeconds >= minimumSeconds
                End If
            End If

            ' The flag is set before the attempt so its value afterwards reflects what the attempt
            ' did. When it is false, the process is ended and the method waits for the other check
            ' flag.
            globBoolDECheck2 = IntConstants.dqv(29604) <> 0
            Dim encodeOk As Boolean = RunEncodeAttempt(IntConstants.dqv(29608))
            If Not globBoolDECheck2 Then
                If ProcessFlagChecker.mma() Then
                    ProcessKiller.mms()
                End If
                SingletonHolder225.ida(StringResolver.drc(59878))
                Dim waitStart As DateTime = cda.lep()
                Do
                    Singleton429.fym(IntConstants.dqy(29612))
                    currentTime = cda.lep()
                    elapsed = SingletonHolder349.jgj(currentTime, waitStart)
                    ' Running past the limit is only logged, and the stop carries on.
                    If djv.nsz(elapsed) > IntConstants.dqy(29620) Then
                        SingletonHolder225.ida(StringResolver.drc(59925))
                        Exit Do
                    End If
                Loop Until globBoolDECheck1
                SingletonHolder225.ida(StringResolver.drc(60008))
            End If

            'REPORT LIVE BROADCAST END
            If InstanceHolder3083.mgc(globActiveRecording.LiveBroadcastLastRegisteredAt, DateTime.MinValue) <> 0 Then
                Dim reportParts As String() = New String(IntConstants.dqv(29628) - 1) {}
                reportParts(IntConstants.dqv(29632)) = GetServerUrl()
                reportParts(IntConstants.dqv(29636)) = StringResolver.drc(60051)
                reportParts(IntConstants.dqv(29640)) = Prop.EncoderKey
                reportParts(IntConstants.dqv(29644)) = StringResolver.drc(60092)
                reportParts(IntConstants.dqv(29648)) = SingletonHolder413.jvd(SingletonHolder368.jkt(InstanceHolder2432.kcx(InstanceHolder1042.jmr(Me))), IntConstants.dqv(29652))
                reportParts(IntConstants.dqv(29656)) = StringResolver.drc(60139)
                Dim isChecked As Boolean = (If(CheckBoxCheckedReader.gkz(InstanceHolder2222.kan(Me)), 1, 0) = IntConstants.dqv(29664))
                reportParts(IntConstants.dqv(29660)) = StringNormalizer.nyd(InstanceHolder4312.kzf(isChecked))
                reportParts(IntConstants.dqv(29668)) = StringResolver.drc(60148)
                Dim recordingSource As String = SourceNameReader.ndl(globActiveRecording.FnP(IntConstants.dqv(29676)))
                Dim sourceSeparators As Char() = New Char(IntConstants.dqv(29680) - 1) {}
                sourceSeparators(IntConstants.dqv(29684)) = ChrW(IntConstants.dqv(29688))
                ' Only one part of the source name is sent. It is split on a single character and
                ' one fixed string is removed from it.
                reportParts(IntConstants.dqv(29672)) = StringReplacer.nzz(SingletonHolder413.jvd(Singleton421.fwo(recordingSource, sourceSeparators)(IntConstants.dqv(29692)), IntConstants.dqv(29696)), StringResolver.drc(1638), "")
                reportParts(IntConstants.dqv(29700)) = If(globActiveRecording.IsDualEncode, StringResolver.drc(60159), "")
                InstanceHolder306.iju(SingletonHolder090.gxb(reportParts))
            End If

            ' An encode job starts only when the attempt succeeded, the checkbox is on, and the
            ' recording passes the check. When the checkbox is on but a later condition fails,
            ' neither branch runs.
            If encodeOk AndAlso CheckBoxCheckedReader.gkz(InstanceHolder2222.kan(Me)) AndAlso globActiveRecording IsNot Nothing AndAlso SingletonHolder073.gtd(globActiveRecording.FnP(IntConstants.dqv(29704))) Then
                ' keepState decides both whether the preview is stopped below and whether the
                ' schedule steps run at the end.
                keepState = (IntConstants.dqv(29708) And &HFF) <> 0
                globBoolInSubRecordStop = IntConstants.dqv(29712) <> 0
                RunEncodeJob()
            ElseIf Not CheckBoxCheckedReader.gkz(InstanceHolder2222.kan(Me)) Then
                eqw(globActiveRecording.FnP(IntConstants.dqv(29716)), IntConstants.dqv(29720) <> 0)
                If globBoolScheduleActive Then
                    eqg(StringResolver.drc(60168))
                End If
            End If

            SingletonHolder379.jnh(hi.fkv(Me), StringResolver.drc(26456))
            StartErrorReport()
            ' Stopping the preview is skipped when the caller asked for it or when an encode job
            ' took over. In those cases only the output text changes.
            If Not skipPreviewStop AndAlso Not keepState Then
                StopPreview(IntConstants.dqv(29724))
            Else
                SetOutputFile(StringResolver.drc(60187))
            End If
        Catch ex As Exception
            SetOutputFile(StringConcatOp.oar(StringResolver.drc(60202), SingletonHolder184.htk(ex)))
            SingletonHolder374.jmd(ex, "")
        End Try
        globBoolInSubRecordStop = IntConstants.dqv(29728) <> 0
        SingletonHolder379.jnh(InstanceHolder329.imm(Me), StringResolver.drc(26400))
        InstanceHolder2402.kcp(InstanceHolder329.imm(Me), IntConstants.dqv(29732) <> 0)
        SingletonHolder414.jvj(Me, SingletonHolder180.hsm())
        SingletonHolder105.hap(Singleton367.fjv(Me), InstanceHolder0672.jij(Me))
        If Not keepState AndAlso globBoolScheduleActive Then
            eqg(StringResolver.drc(60168))
            eqf()
        End If
        If globIntEncodeTestFrequencySecs > IntConstants.dqv(29736) Then
            SingletonHolder336.jdh(bvd.kop(Me), IntConstants.dqv(29740))
            SingletonHolder440.kbp(bvd.kop(Me), IntConstants.dqv(29744) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Runs when device or option controls change. It warns about selections that conflict and
    ''' enables a button depending on which control fired.
    ''' </summary>
    Private Sub UpdateControlStates(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Events raised before authentication or while the device lists are being rebuilt are
            ' ignored.
            If Not globBoolAuthenticatedOK OrElse globBoolRefreshingDevices Then Exit Sub

            If sender Is fa.fgf(Me) Then
                If InstanceHolder290.ihw(InstanceHolder275.igc(Me)) Then
                    ' Both combos point at the same index here. If either option is on, the user
                    ' is warned and the option is switched.
                    If InstanceHolder410.iwb(fa.fgf(Me)) = InstanceHolder410.iwb(InstanceHolder3753.mny(Me)) Then
                        If oe.fyq(dp.fdr(Me)) OrElse oe.fyq(gt.fjr(Me)) Then
                            Dim result As DialogResult = ShowMessageBox(StringResolver.drc(60232), CType(IntConstants.dqv(29756), MessageBoxButtons), CType(IntConstants.dqv(29760), MessageBoxIcon), IntConstants.dqv(29764) <> 0)
                            OnOptionSelectionChanged(InstanceHolder2773.mcm(Me), Nothing)
                            dhh.nnu(InstanceHolder3493.mkw(Me), IntConstants.dqv(29768) <> 0)
                        End If
                    End If
                End If
            ElseIf InstanceHolder290.ihw(InstanceHolder0882.jkv(Me)) Then
                If InstanceHolder410.iwb(fa.fgf(Me)) = InstanceHolder410.iwb(InstanceHolder3753.mny(Me)) Then
                    If oe.fyq(dp.fdr(Me)) OrElse oe.fyq(gt.fjr(Me)) Then
                        Dim result As DialogResult = ShowMessageBox(StringResolver.drc(60568), CType(IntConstants.dqv(29772), MessageBoxButtons), CType(IntConstants.dqv(29776), MessageBoxIcon), IntConstants.dqv(29780) <> 0)
                        OnOptionSelectionChanged(InstanceHolder379.isl(Me), Nothing)
                        dhh.nnu(InstanceHolder3462.kpd(Me), IntConstants.dqv(29784) <> 0)
                    End If
                End If
            End If

            If oe.fyq(gt.fjr(Me)) Then
                Dim conflictText As String = ""
                ' Only the first matching pair of options is reported. The hint is appended only
                ' when both of its conditions hold.
                If InstanceHolder290.ihw(InstanceHolder379.isl(Me)) AndAlso InstanceHolder290.ihw(InstanceHolder2773.mcm(Me)) Then
                    conflictText = StringResolver.drc(60902)
                ElseIf InstanceHolder290.ihw(InstanceHolder0882.jkv(Me)) AndAlso InstanceHolder290.ihw(InstanceHolder275.igc(Me)) Then
                    conflictText = StringResolver.drc(60967)
                ElseIf InstanceHolder290.ihw(hf.fkp(Me)) AndAlso InstanceHolder290.ihw(ee.fep(Me)) Then
                    conflictText = StringResolver.drc(60994)
                End If
                If Global.App.Instances.StringComparer.mpm(conflictText, "", IntConstants.dqv(29788) <> 0) <> 0 Then
                    Dim hintText As String = ""
                    If InstanceHolder358.ipx(dp.fdr(Me)) AndAlso jc.fod(dp.fdr(Me)) Then
                        hintText = StringResolver.drc(61037)
                    End If
                    Dim messageParts As String() = New String(IntConstants.dqv(29792) - 1) {}
                    messageParts(IntConstants.dqv(29796)) = StringResolver.drc(61177)
                    messageParts(IntConstants.dqv(29800)) = conflictText
                    messageParts(IntConstants.dqv(29804)) = StringResolver.drc(61479)
                    messageParts(IntConstants.dqv(29808)) = hintText
                    messageParts(IntConstants.dqv(29812)) = StringResolver.drc(7716)
                    Dim result As DialogResult = ShowMessageBox(SingletonHolder090.gxb(messageParts), CType(IntConstants.dqv(29816), MessageBoxButtons), CType(IntConstants.dqv(29820), MessageBoxIcon), IntConstants.dqv(29824) <> 0)
                End If
            End If

            If sender Is fa.fgf(Me) Then
                InstanceHolder2402.kcp(InstanceHolder4142.kxf(Me), IntConstants.dqv(29828) <> 0)
            Else
                InstanceHolder2402.kcp(InstanceHolder3713.mnm(Me), IntConstants.dqv(29832) <> 0)
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' One preview stop runs at a time. An earlier one has its process ended and is then waited for
    ''' with no time limit.
    ''' </summary>
    Private Sub StopPreview(ByVal code As Integer)
        Dim startTicks As Long
        Try
            globBoolSubPreviewCalledAtLeastOnceSinceAppStart = IntConstants.dqv(29836) <> 0
            If globBoolInSubPreview Then
                SingletonHolder225.ida(StringResolver.drc(61598))
                If ProcessFlagChecker.mma() Then
                    ProcessKiller.mms()
                End If
                Do
                    SingletonHolder031.gjd()
                Loop While globBoolInSubPreview
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
        globBoolInSubPreview = IntConstants.dqv(29840) <> 0
        SingletonHolder160.hnu(IntConstants.dqv(29844))
        Dim currentTime As DateTime = DateTimeProvider.ngw()
        startTicks = FileTimeConverter.kgd(currentTime)
        SingletonHolder225.ida(StringJoiner.nwx(StringResolver.drc(61725), Singleton395.fqi(code), StringResolver.drc(1509), SingletonHolder316.iyl(startTicks)))
        Try
            ' Returning here while closing skips the last log line and the final flag write.
            If globBoolClosing Then
                Exit Sub
            End If
            SingletonHolder440.kbp(InstanceHolder069.hhw(Me), IntConstants.dqv(29848) <> 0)
            If globActiveRecording IsNot Nothing AndAlso globActiveRecording.IsPreview Then EndEncoderProcesses()
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
        SingletonHolder225.ida(StringJoiner.nwx(StringResolver.drc(61784), Singleton395.fqi(code), StringResolver.drc(1509), SingletonHolder316.iyl(startTicks)))
        globBoolInSubPreview = IntConstants.dqv(29852) <> 0
    End Sub

    ''' <summary>
    ''' Picks default options when none is chosen. It must do this before the new recording object
    ''' is created and processed as a preview.
    ''' </summary>
    Private Sub PrepareNewRecording(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            SetOutputFile(StringResolver.drc(61839))
            SingletonHolder440.kbp(InstanceHolder069.hhw(Me), IntConstants.dqv(29856) <> 0)
            ' The first matching branch wins, and each branch sets the same option.
            If Not le.fsk(InstanceHolder223.iaa(Me)) AndAlso InstanceHolder290.ihw(InstanceHolder223.iaa(Me)) Then
                OnOptionSelectionChanged(InstanceHolder2962.kjh(Me), Nothing)
            ElseIf InstanceHolder290.ihw(InstanceHolder327.img(Me)) AndAlso InstanceHolder290.ihw(InstanceHolder327.img(Me)) Then
                OnOptionSelectionChanged(InstanceHolder2962.kjh(Me), Nothing)
            ElseIf Not InstanceHolder290.ihw(InstanceHolder2962.kjh(Me)) AndAlso Not InstanceHolder290.ihw(InstanceHolder379.isl(Me)) AndAlso Not InstanceHolder290.ihw(InstanceHolder0882.jkv(Me)) AndAlso Not InstanceHolder290.ihw(InstanceHolder223.iaa(Me)) AndAlso Not InstanceHolder290.ihw(hf.fkp(Me)) AndAlso Not InstanceHolder290.ihw(InstanceHolder327.img(Me)) Then
                OnOptionSelectionChanged(InstanceHolder2962.kjh(Me), Nothing)
            End If

            ' When none of the three options is on, the first one is chosen along with its related
            ' controls.
            If Not InstanceHolder290.ihw(InstanceHolder2773.mcm(Me)) AndAlso Not InstanceHolder290.ihw(ee.fep(Me)) AndAlso Not InstanceHolder290.ihw(InstanceHolder275.igc(Me)) Then
                OnOptionSelectionChanged(InstanceHolder2773.mcm(Me), Nothing)
                dhh.nnu(InstanceHolder3493.mkw(Me), IntConstants.dqv(29860) <> 0)
                SingletonHolder101.gzr(InstanceHolder3533.mlk(Me), IntConstants.dqv(29864))
            End If

            SetOutputFile(StringResolver.drc(61858))
            globActiveRecording = InstanceHolder3272.kmv()
            globActiveRecording.IsPreview = IntConstants.dqv(29868) <> 0
            Dim processed As Boolean = ProcessRecordingStream(IntConstants.dqv(29872))
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Both branches make the same call. forceReload only adds the case where the connection check
    ''' fails.
    ''' </summary>
    Private Sub ReloadIfConnected(Optional ByVal forceReload As Boolean = False)
        Try
            If InstanceHolder254.idq(SingletonHolder423.jxn(Me)) Then
                btnReload_Click(Nothing, Nothing)
            ElseIf forceReload Then
                btnReload_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Starts or stops a recording depending on the button text. The button is set at the top and
    ''' set again on the last line.
    ''' </summary>
    Private Sub HandleRecordToggle(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            InstanceHolder2402.kcp(InstanceHolder329.imm(Me), IntConstants.dqv(29876) <> 0)
            ' This is the same text StopRecording writes back, so a matching text means no
            ' recording is running and this click starts one.
            If Global.App.Instances.StringComparer.mpm(dof.oby(InstanceHolder329.imm(Me)), StringResolver.drc(26400), IntConstants.dqv(29880) <> 0) = 0 Then
                Try
                    SingletonHolder225.ida(StringResolver.drc(61879))
                    InstanceHolder1712.juj(Me, StringResolver.drc(61920), IntConstants.dqv(29884) <> 0)
                Catch ex As Exception
                    SingletonHolder225.ida(StringConcatOp.oar(StringResolver.drc(61927), SingletonHolder184.htk(ex)))
                End Try
                ' The disk check runs only for user clicks. A call with sender Nothing starts
                ' recording without it.
                If sender IsNot Nothing Then
                    If oe.fyq(InstanceHolder1573.lru(Me)) Then
                        'CHECK FREE DISK SPACE
                        Dim freeBytes As Long = IntConstants.dqv(29888)
                        Try
                            freeBytes = DecimalToString.kjf(InstanceHolder202.hxm(SingletonHolder132.hhc()))
                            ' A free-space value at or below the threshold skips the warning, as
                            ' does any error while reading it. In both cases recording starts.
                            If freeBytes > IntConstants.dqv(29892) Then
                                ' Free bytes are divided three times and compared with the limit,
                                ' and the message shows the raw byte count.
                                If freeBytes / IntConstants.dqy(29896) / IntConstants.dqy(29904) / IntConstants.dqy(29912) < IntConstants.dqy(29920) Then
                                    Dim messageParts As String() = New String(IntConstants.dqv(29928) - 1) {}
                                    messageParts(IntConstants.dqv(29932)) = StringResolver.drc(61970)
                                    messageParts(IntConstants.dqv(29936)) = SingletonHolder132.hhc()
                                    messageParts(IntConstants.dqv(29940)) = StringResolver.drc(62015)
                                    messageParts(IntConstants.dqv(29944)) = vf.gmv(SingletonHolder316.iyl(freeBytes), "")
                                    messageParts(IntConstants.dqv(29948)) = StringResolver.drc(62090)
                                    Dim messageText As String = SingletonHolder090.gxb(messageParts)
                                    If CInt(InstanceHolder150.hrm(messageText, StringResolver.drc(62266), CType(IntConstants.dqv(29952), MessageBoxButtons))) = IntConstants.dqv(29956) Then
                                        ' This answer cancels the start; the button disabled at
                                        ' the top is enabled again, as on the last line.
                                        InstanceHolder2402.kcp(InstanceHolder329.imm(Me), IntConstants.dqv(29972) <> 0)
                                        Exit Sub
                                    End If
                                    SingletonHolder225.ida(StringConcatOp.oar(StringResolver.drc(62323), messageText))
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
                BeginRecordingSession()
            Else
                Try
                    SingletonHolder225.ida(StringResolver.drc(62374))
                    InstanceHolder1712.juj(Me, StringResolver.drc(62419), IntConstants.dqv(29960) <> 0)
                Catch ex As Exception
                    SingletonHolder225.ida(StringConcatOp.oar(StringResolver.drc(61927), SingletonHolder184.htk(ex)))
                End Try
                ' Stopping from this button uses the stop code and preview flag given here, not
                ' the defaults.
                StopRecording(IntConstants.dqv(29964), IntConstants.dqv(29968) <> 0, "")
            End If
        Catch ex As Exception
            SingletonHolder374.jmd(ex, "")
        End Try
        InstanceHolder2402.kcp(InstanceHolder329.imm(Me), IntConstants.dqv(29972) <> 0)
    End Sub

    ''' <summary>
    ''' Selects the video source option given as sender (one of the source RadioButtons).
    ''' </summary>
    Private Sub OnOptionSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            CType(sender, RadioButton).Checked = True
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the file of a session that was not to be recorded, and its data file when boolWithDataFile is set.
    ''' </summary>
    Private Sub eqw(ByVal strFnP As String, ByVal boolWithDataFile As Boolean)
        If Not IO.File.Exists(strFnP) Then Exit Sub
        subDeleteFile(strFnP)
        If boolWithDataFile Then subDeleteFile(funcGetDataFileFnPFromMP4FnP(strFnP))
    End Sub

    ''' <summary>
    ''' Writes a status into the state cell of the scheduled item being recorded.
    ''' </summary>
    Private Sub eqg(ByVal strStatus As String)
        Try
            subLog(strStatus)
            If globIntIndexOfRecordingScheduledItem < monScheduleGrid.Rows.Count Then
                monScheduleGrid.Rows(globIntIndexOfRecordingScheduledItem).Cells(colScheduleState.Index).Value = strStatus
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Ends the scheduled item: every row's state is set again from its start time.
    ''' </summary>
    Private Sub eqf()
        UpdatePendingRows()
    End Sub

End Class
