Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Planification des enregistrements"

    Private Sub OnStartClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim startDate As Date = InstanceHolder3032.GetStart(monMainCalendar.SelectionRange)
            ' The date is built from the calendar's three date parts and the hour and minute combos.
            startDate = New Date(DatePartReader.ReadPart(startDate), SingletonHolder401.ReadPart(startDate), SingletonHolder219.ReadPart(startDate), CInt(ComboSelectionReader.GetSelection(cboPlanHour)), CInt(ComboSelectionReader.GetSelection(cboPlanMinute)), 0)

            Dim nowDate As Date = ClockSource.GetTime()
            Dim elapsed As TimeSpan = nowDate.Subtract(startDate)
            ' A slot whose start lies at least this far in the past is refused.
            If SingletonHolder271.ReadTotal(elapsed) >= IntConstants.GetDouble(40876) Then
                ShowMessageBox(StringResolver.GetString(98441), IntConstants.GetValue(40884), IntConstants.GetValue(40888), IntConstants.GetValue(40892) <> 0)
                Exit Sub
            End If

            Dim endDate As Date = DateShifter.Shift(startDate, CDbl(txtPlanDiffHour.Text))
            If IsNumeric(txtEditedRowIndex.Text) Then
                If InstanceHolder1363.ToInteger(txtEditedRowIndex.Text) >= IntConstants.GetValue(40896) Then
                    ' When editing, the end time uses the duration stored in the row, not the text
                    ' box.
                    endDate = DateShifter.Shift(startDate, CDbl(monScheduleGrid.Rows(InstanceHolder1363.ToInteger(txtEditedRowIndex.Text)).Cells(colScheduleDiffHour.Index).Value))
                End If
            End If

            'Vérification si le calendrier n'est pas déjà occupé dans la plage de temps donnée
            For Each rowSchedule As DataGridViewRow In monScheduleGrid.Rows
                If IsNumeric(txtEditedRowIndex.Text) Then
                    ' Skip the row being edited, so its old slot does not block its own new time.
                    ' The comparison is on the index text.
                    If rowSchedule.Index.ToString() = txtEditedRowIndex.Text Then
                        Continue For
                    End If
                End If

                Dim strSchedule As String = CStr(rowSchedule.Cells(colScheduleId.Index).Value)

                ' A row's start is read back from its id. Rows without a numeric id are never
                ' checked for overlap.
                If IsNumeric(strSchedule) Then
                    Dim dtItemFromDate As Date = InstanceHolder3552.ToDate(InstanceHolder0912.Convert(CDec(strSchedule)))
                    Dim dtItemToDate As Date = DateShifter.Shift(dtItemFromDate, CDbl(rowSchedule.Cells(colScheduleDiffHour.Index).Value))

                    Dim hdsItemCollision As Boolean = IntConstants.GetValue(40912) <> 0

                    'Si l'heure du début de calendrier existant est contenue entre l'heure de début et de fin du nouveau calendrier
                    If dtItemFromDate >= startDate Then
                        If dtItemFromDate <= endDate Then
                            hdsItemCollision = IntConstants.GetValue(40924) <> 0
                        End If
                    End If

                    'Si l'heure de fin du calendrier existant est contenue entre l'heure de début et de fin du nouveau calendrier
                    If dtItemToDate >= startDate Then
                        If dtItemToDate <= endDate Then
                            hdsItemCollision = IntConstants.GetValue(40936) <> 0
                        End If
                    End If

                    'Si le nouveau calendrier commence pendant un calendrier existant
                    If startDate >= dtItemFromDate AndAlso startDate <= dtItemToDate Then
                        ' Bounds are inclusive in this test. A new slot that starts exactly when
                        ' an existing one ends counts as an overlap. This test also catches an
                        ' existing slot that fully contains the new one.
                        hdsItemCollision = True
                    End If

                    If hdsItemCollision Then
                        ShowMessageBox(StringResolver.GetString(98621), IntConstants.GetValue(40940), IntConstants.GetValue(40944), IntConstants.GetValue(40948) <> 0)
                        Exit Sub
                    End If
                End If
            Next

            ' Passing 0 as the id makes UpdateRecordingRow derive the id from the start date's
            ' ticks.
            UpdateRecordingRow(startDate, IntConstants.GetValue(40952), 0D)
            InstanceHolder026.SetState(grpPlanEditor, IntConstants.GetValue(40956) <> 0)
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub SetSelectedDate(ByVal selectedDate As Date, ByVal duration As String)
        Try
            lblPlanEditorTitle.Text = StringResolver.GetString(99033) & duration & StringResolver.GetString(99112)
            ' A date before the calendar's current date resets the calendar to today instead.
            If DateOnlyReader.GetDate(selectedDate) < CalendarDateReader.GetDate(monMainCalendar) Then
                If ProcessFlagChecker.IsActive() Then
                    ProcessKiller.Execute()
                End If
                InstanceHolder126.SetDate(monMainCalendar, DateOnlyReader.GetDate(ClockSource.GetTime()))
                InstanceHolder1472.SetDate(monMainCalendar.SelectionRange, DateOnlyReader.GetDate(ClockSource.GetTime()))
            Else
                InstanceHolder126.SetDate(monMainCalendar, DateOnlyReader.GetDate(selectedDate))
                InstanceHolder1472.SetDate(monMainCalendar.SelectionRange, DateOnlyReader.GetDate(selectedDate))
            End If
            ' The combo indexes are set straight from the hour and minute read from the date.
            SingletonHolder101.SetSelectedIndex(cboPlanHour, Singleton377.ReadHour(selectedDate))
            SingletonHolder101.SetSelectedIndex(cboPlanMinute, SingletonHolder297.ReadMinute(selectedDate))
            UpdateTimeRemaining()
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub UpdateRecordingRow(ByVal dtSelectedDate As Date, Optional ByVal intDuration As Integer = -1, Optional ByVal decCaptureId As Decimal = 0D)
        Try
            Dim gridLine As DataGridViewRow = Nothing
            Dim decLocaCaptureId As Decimal = CaptureIdConverter.ToCaptureId(InstanceHolder4023.GetTicks(dtSelectedDate))

            ' A non-numeric value or the reset string set by OnApplyClick and ImportRecordingFiles
            ' means a new row is added. Any other number means the row at that index is edited.
            If IsNumeric(txtEditedRowIndex.Text) AndAlso txtEditedRowIndex.Text <> StringResolver.GetString(99149) Then
                'Si on est en modif
                gridLine = monScheduleGrid.Rows(CInt(txtEditedRowIndex.Text))
                Dim decOldCaptureId As Decimal
                If IsNumeric(gridLine.Cells(colScheduleId.Index).Value) Then
                    decOldCaptureId = CDec(gridLine.Cells(colScheduleId.Index).Value)
                    Try
                        ' Plan files are named capture id, separator, duration and suffix.
                        ' Deletion builds the same name and ImportRecordingFiles parses it back,
                        ' so all three must change together. The rename reuses the row's stored
                        ' duration for both names, so an edit moves only the id part.
                        Singleton351.MoveFile(SingletonHolder080.CombinePath(SingletonHolder132.GetBaseFolder(), StringResolver.GetString(99154), CStr(decOldCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171)), "", "", "", ""), SingletonHolder080.CombinePath(SingletonHolder132.GetBaseFolder(), StringResolver.GetString(99154), CStr(decLocaCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171)), "", "", "", ""))
                    Catch ex As Exception
                        ' A failed rename is only logged, and the row is still updated with the
                        ' new id and hour.
                        SingletonHolder374.LogError(SingletonHolder296.CreateException(StringResolver.GetString(99277) & Singleton317.Describe(ex)), "")
                    End Try
                End If
            Else
                gridLine = monScheduleGrid.Rows(monScheduleGrid.Rows.Add())
                gridLine.Cells(colScheduleName.Index).Value = txtPlanName.Text
                If intDuration > IntConstants.GetValue(40968) Then
                    gridLine.Cells(colScheduleDiffHour.Index).Value = intDuration.ToString()
                Else
                    gridLine.Cells(colScheduleDiffHour.Index).Value = txtPlanDiffHour.Text
                End If
                gridLine.Cells(colBtnEdit.Index) = CreateLinkCell(StringResolver.GetString(28479))
                gridLine.Cells(colBtnDelete.Index) = CreateLinkCell(StringResolver.GetString(83084))
                gridLine.Cells(colScheduleState.Index).Value = StringResolver.GetString(82993)
                ' Settings are saved before the file is created, so a failure below leaves the new
                ' row in the grid without an id or hour.
                SaveSettings(IntConstants.GetValue(40972) <> 0)
                Try
                    SingletonHolder156.Execute(Singleton403.ResolvePath(EncoderPathSource.Folder), SingletonHolder080.CombinePath(SingletonHolder132.GetBaseFolder(), StringResolver.GetString(99154), decLocaCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171), "", "", "", ""), SingletonHolder413.Slice(InstanceHolder2923.Convert(EncodingSource.GetCurrent()), IntConstants.GetValue(40976)), IntConstants.GetValue(40980) <> 0, OptionSource.GetOptions())
                Catch ex As Exception
                    SingletonHolder374.LogError(ex, "")
                    MessageBox.Show(StringResolver.GetString(99180) & SingletonHolder184.GetMessage(ex))
                    Exit Sub
                End Try
            End If

            ' When a caller passes a positive id, it overrides the id derived from ticks. The
            ' new-row file written above still uses the derived id.
            If decCaptureId > 0D Then
                decLocaCaptureId = decCaptureId
            End If
            ' The id is written with a fixed format made of one repeated character.
            gridLine.Cells(colScheduleId.Index).Value = decLocaCaptureId.ToString(New String(ChrW(IntConstants.GetValue(40988)), IntConstants.GetValue(40992)))
            gridLine.Cells(colScheduleHour.Index).Value = dtSelectedDate.ToString(StringResolver.GetString(83025))
            ' Sort after writing the id, so the added or edited row takes its place in id order.
            monScheduleGrid.Sort(colScheduleId, IntConstants.GetValue(40996))
            Dim intPendingRows As Integer = IntConstants.GetValue(41000)
            ' Recounting also rewrites every row's state cell.
            UpdatePendingRows(intPendingRows)
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub OnApplyClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            InstanceHolder3113.SetState(pnlPlanDetails, IntConstants.GetValue(41004) <> 0)
            Dim strValidation As String = ValidatePlanInput()
            If strValidation <> "" Then
                ShowMessageBox(StringResolver.GetString(99348) & strValidation, IntConstants.GetValue(41012), IntConstants.GetValue(41016), IntConstants.GetValue(41020) <> 0)
                Exit Sub
            End If
            txtEditedRowIndex.Text = StringResolver.GetString(99149)
            ' After a valid apply, the editor goes back to the current time.
            SetSelectedDate(DateTimeProvider.GetNow(), txtPlanDiffHour.Text)
            SetEditorState(grpPlanEditor, IntConstants.GetValue(41024) <> 0, IntConstants.GetValue(41028) <> 0)
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub OnGridCellClick2(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        Try
            ' Clicks on header cells are ignored.
            If e.RowIndex = IntConstants.GetValue(41032) OrElse e.ColumnIndex = IntConstants.GetValue(41036) Then
                Exit Sub
            End If

            Dim gridLine As DataGridViewRow = monScheduleGrid.Rows(e.RowIndex)
            Dim gridColumn As DataGridViewColumn = gridLine.Cells(e.ColumnIndex).OwningColumn

            ' Only the edit and delete link cells act on a click.
            If Not TypeOf gridLine.Cells(e.ColumnIndex) Is DataGridViewLinkCell Then Exit Sub

            If gridColumn Is colBtnDelete Then
                If IsNumeric(gridLine.Cells(colScheduleId.Index).Value) Then
                    Dim decLocaCaptureId As Decimal = CDec(gridLine.Cells(colScheduleId.Index).Value)
                    Try
                        SingletonHolder038.DeleteFile(SingletonHolder080.CombinePath(SingletonHolder132.GetBaseFolder(), StringResolver.GetString(99154), CStr(decLocaCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171)), "", "", "", ""))
                    Catch ex As Exception
                        SingletonHolder374.LogError(SingletonHolder296.CreateException(StringResolver.GetString(99538) & Singleton317.Describe(ex)), "")
                    End Try
                End If

                ' The row is removed even if the id is not numeric or the file could not be
                ' deleted, once the grid has finished handling the click.
                BeginInvoke(New Action(Sub() monScheduleGrid.Rows.Remove(gridLine)))
            ElseIf gridColumn Is colBtnEdit Then
                ' The row position is kept as text and read back by OnStartClick and
                ' UpdateRecordingRow. Any row removal or sort before the edit is saved shifts
                ' which row this index points to.
                txtEditedRowIndex.Text = CStr(gridLine.Index)
                SetSelectedDate(InstanceHolder3552.ToDate(InstanceHolder0912.Convert(CDec(gridLine.Cells(colScheduleId.Index).Value))), CStr(gridLine.Cells(colScheduleDiffHour.Index).Value))
                SetEditorState(grpPlanEditor, IntConstants.GetValue(41040) <> 0, IntConstants.GetValue(41044) <> 0)
            End If
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub OnScheduleToggle(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The action depends only on the button caption. One caption is ignored, the active
            ' caption turns schedule mode off, and any other caption turns it on.
            If StringMatcher.Matches(SingletonHolder082.ToText(ButtonCaptionReader.GetCaption(btnScheduleToggle)), StringNormalizer.Normalize(StringResolver.GetString(99609))) Then
                Exit Sub
            End If

            If StringMatcher.Matches(SingletonHolder082.ToText(ButtonCaptionReader.GetCaption(btnScheduleToggle)), StringNormalizer.Normalize(StringResolver.GetString(99634))) Then
                ' Each branch exits unless the flag agrees with the caption.
                If Not globBoolScheduleActive Then
                    Exit Sub
                End If
                SingletonHolder379.SetCaption(btnScheduleToggle, StringResolver.GetString(99673))
                ControlRefresher.Apply(btnScheduleToggle)
                SingletonHolder225.WriteLog(StringResolver.GetString(99702))
                ' With no sender, the confirmations and the notice are skipped.
                If sender IsNot Nothing Then
                    If globActiveRecording IsNot Nothing AndAlso Not globActiveRecording.IsPreview AndAlso Not globActiveRecording.Stopping Then
                        ' If a non-preview recording is running, the user must agree to stop it.
                        ' Declining exits before any layout change.
                        If ShowMessageBox(StringResolver.GetString(99747), IntConstants.GetValue(41048), IntConstants.GetValue(41052), IntConstants.GetValue(41056) <> 0) = IntConstants.GetValue(41060) Then
                            HandleRecordToggle(Nothing, Nothing)
                        Else
                            Exit Sub
                        End If
                    End If
                    ShowMessageBox(StringResolver.GetString(99967), IntConstants.GetValue(41064), IntConstants.GetValue(41068), IntConstants.GetValue(41072) <> 0)
                End If
                ParentSetter.Apply(pnlPlanning, pnlScheduleHost)
                colBtnEdit.Visible = IntConstants.GetValue(41076) <> 0
                colBtnDelete.Visible = IntConstants.GetValue(41080) <> 0
                pnlScheduleList.Anchor = IntConstants.GetValue(41084)
                ParentSetter.Apply(pnlScheduleList, InstanceHolder438.GetParent(pnlPlanEditorFrame))
                DimensionSetter.Apply(pnlScheduleList, IntConstants.GetValue(41088))
                ValueSetter.Apply(pnlScheduleList, IntConstants.GetValue(41092))
                ControlRefresher.Apply(pnlScheduleList)
                ControlToggle.SetState(pnlPreview, IntConstants.GetValue(41096) <> 0)
                ControlToggle.SetState(pnlRecording, IntConstants.GetValue(41100) <> 0)
                ControlToggle.SetState(pnlOptions, IntConstants.GetValue(41104) <> 0)
                SingletonHolder379.SetCaption(btnScheduleToggle, StringResolver.GetString(52862))
                InstanceHolder2402.SetState(btnStartRecording, IntConstants.GetValue(41108) <> 0)
                InstanceHolder2402.SetState(btnStartPreview, IntConstants.GetValue(41112) <> 0)
                InstanceHolder2402.SetState(btnSettings, IntConstants.GetValue(41116) <> 0)
                InstanceHolder2402.SetState(btnSources, IntConstants.GetValue(41120) <> 0)
                ControlToggle.SetState(lblScheduleActive, IntConstants.GetValue(41124) <> 0)
                globBoolScheduleActive = IntConstants.GetValue(41128) <> 0
                SaveSettings(IntConstants.GetValue(41132) <> 0)
            Else
                If globBoolScheduleActive Then
                    Exit Sub
                End If
                SingletonHolder225.WriteLog(StringResolver.GetString(100008))
                Dim intPendingRows As Integer = IntConstants.GetValue(41136)
                UpdatePendingRows(intPendingRows)
                ' Activation is refused when the grid is empty or every row already lies in the
                ' past.
                If monScheduleGrid.Rows.Count = 0 OrElse intPendingRows = monScheduleGrid.Rows.Count Then
                    ShowMessageBox(StringResolver.GetString(100049), IntConstants.GetValue(41140), IntConstants.GetValue(41144), IntConstants.GetValue(41148) <> 0)
                    Exit Sub
                End If
                ' If some rows are in the past, the user must confirm activation.
                If intPendingRows > IntConstants.GetValue(41152) Then
                    If ShowMessageBox(StringResolver.GetString(100195), IntConstants.GetValue(41156), IntConstants.GetValue(41160), IntConstants.GetValue(41164) <> 0) <> IntConstants.GetValue(41168) Then
                        Exit Sub
                    End If
                End If
                InstanceHolder026.SetState(pnlPlanEditorFrame, IntConstants.GetValue(41172) <> 0)
                colBtnEdit.Visible = IntConstants.GetValue(41176) <> 0
                colBtnDelete.Visible = IntConstants.GetValue(41180) <> 0
                InstanceHolder173.Apply(tabMain, InstanceHolder074.Read(tabMain))
                ParentSetter.Apply(pnlPlanning, pnlMainHost)
                ' The list position comes from the host's size before the list is moved into that
                ' host.
                ValueSetter.Apply(pnlScheduleList, SingletonHolder324.Read(pnlScheduleHost) - IntConstants.GetValue(41184))
                pnlScheduleList.Anchor = IntConstants.GetValue(41188)
                ParentSetter.Apply(pnlScheduleList, pnlScheduleHost)
                DimensionSetter.Apply(pnlScheduleList, pnlScheduleHost.Width)
                ControlRefresher.Apply(pnlScheduleList)
                ' The recording panel takes the preview panel's parent, anchor and location.
                ParentSetter.Apply(pnlRecording, SingletonHolder249.GetParent(pnlPreview))
                pnlRecording.Anchor = pnlPreview.Anchor
                SingletonHolder269.Apply(pnlRecording, SingletonHolder327.Read(pnlPreview))
                ControlToggle.SetState(pnlPreview, IntConstants.GetValue(41192) <> 0)
                ControlToggle.SetState(pnlRecording, IntConstants.GetValue(41196) <> 0)
                ControlToggle.SetState(pnlOptions, IntConstants.GetValue(41200) <> 0)
                SingletonHolder379.SetCaption(btnScheduleToggle, StringResolver.GetString(99634))
                InstanceHolder2402.SetState(btnStartRecording, IntConstants.GetValue(41204) <> 0)
                InstanceHolder2402.SetState(btnStartPreview, IntConstants.GetValue(41208) <> 0)
                InstanceHolder2402.SetState(btnSettings, IntConstants.GetValue(41212) <> 0)
                InstanceHolder2402.SetState(btnSources, IntConstants.GetValue(41216) <> 0)
                globBoolScheduleActive = IntConstants.GetValue(41220) <> 0
                ControlToggle.SetState(lblScheduleActive, IntConstants.GetValue(41224) <> 0)
                RefreshScheduleLayout()
            End If
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub OnDateRangeSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs)
        UpdateTimeRemaining()
    End Sub

    Private Sub OnDateChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateTimeRemaining()
    End Sub

    Private Sub OnCalendarScrolled(ByVal sender As Object, ByVal e As EventArgs)
        UpdateTimeRemaining()
    End Sub

    Private Sub UpdateTimeRemaining()
        Try
            ' Nothing is shown until both an hour and a minute are selected.
            If monMainCalendar.SelectionRange Is Nothing OrElse InstanceHolder410.GetSelectedIndex(cboPlanHour) = IntConstants.GetValue(41228) OrElse InstanceHolder410.GetSelectedIndex(cboPlanMinute) = IntConstants.GetValue(41232) Then
                Exit Sub
            End If

            Dim dtSelected As Date = InstanceHolder3032.GetStart(monMainCalendar.SelectionRange)
            dtSelected = New Date(DatePartReader.ReadPart(dtSelected), SingletonHolder401.ReadPart(dtSelected), SingletonHolder219.ReadPart(dtSelected), CInt(ComboSelectionReader.GetSelection(cboPlanHour)), CInt(ComboSelectionReader.GetSelection(cboPlanMinute)), 0)

            Dim remaining As TimeSpan
            ' A past slot shows the time elapsed since it, a future slot the time left until it,
            ' each with its own label text.
            If dtSelected <= ClockSource.GetTime() Then
                Dim dtNow As Date = DateTimeProvider.GetNow()
                remaining = dtNow.Subtract(dtSelected)
                lblViewSelectedDateHour.Text = StringResolver.GetString(100385) & DurationFormatter.Format(CLng(SingletonHolder141.Round(TimeSpanReader.ReadTotal(remaining))), IntConstants.GetValue(41268) <> 0, IntConstants.GetValue(41272) <> 0, IntConstants.GetValue(41276) <> 0) & StringResolver.GetString(100424)
            Else
                remaining = dtSelected.Subtract(DateTimeProvider.GetNow())
                lblViewSelectedDateHour.Text = StringResolver.GetString(100385) & DurationFormatter.Format(CLng(SingletonHolder141.Round(TimeSpanReader.ReadTotal(remaining))), IntConstants.GetValue(41280) <> 0, IntConstants.GetValue(41284) <> 0, IntConstants.GetValue(41288) <> 0) & StringResolver.GetString(100435)
            End If
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Incrémenter le décompte des en-attentes
    ''' </summary>
    Private Sub UpdatePendingRows(Optional ByRef intPendingRows As Integer = 0)
        Try
            ' Rows whose start is before now are counted and marked with the past state. All other
            ' rows, including rows without a numeric id, get the normal state.
            For Each gridLine As DataGridViewRow In monScheduleGrid.Rows
                Dim strSchedule As String = CStr(gridLine.Cells(colScheduleId.Index).Value)
                If IsNumeric(strSchedule) Then
                    If InstanceHolder3552.ToDate(InstanceHolder0912.Convert(CDec(strSchedule))) < DateTimeProvider.GetNow() Then
                        ' The count is added to the caller's value, so the caller must start it at
                        ' the right base.
                        intPendingRows = intPendingRows + IntConstants.GetValue(41296)
                        gridLine.Cells(colScheduleState.Index).Value = StringResolver.GetString(100456)
                        Continue For
                    End If
                End If
                gridLine.Cells(colScheduleState.Index).Value = StringResolver.GetString(82993)
            Next
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub ImportRecordingFiles()
        Try
            If Not SingletonHolder044.Exists(SingletonHolder080.CombinePath(SingletonHolder132.GetBaseFolder(), StringResolver.GetString(99154), "", "", "", "", "")) Then
                Exit Sub
            End If
            ' Reset the edit index so each imported file adds a new row instead of editing one.
            txtEditedRowIndex.Text = StringResolver.GetString(99149)
            Dim arrFiles As String() = InstanceHolder418.GetFiles(SingletonHolder080.CombinePath(SingletonHolder132.GetBaseFolder(), StringResolver.GetString(99154), "", "", "", "", ""), StringResolver.GetString(100471))
            For Each strFile As String In arrFiles
                Dim strName As String = SourceNameReader.GetName(strFile)
                ' Only names that split into the expected number of parts and are numeric once
                ' separators are removed are imported.
                If strName.Split(ChrW(IntConstants.GetValue(41312))).Length = IntConstants.GetValue(41316) Then
                    If IsNumeric(strName.Replace(StringResolver.GetString(7722), "")) Then
                        ' The first part is the capture id, converted back to a date. The second
                        ' part is the duration. A conversion failure stops the whole import,
                        ' because one Try surrounds the loop.
                        Dim dtRecording As Date = InstanceHolder3552.ToDate(InstanceHolder0912.Convert(CDec(strName.Split(ChrW(IntConstants.GetValue(41328)))(IntConstants.GetValue(41332)))))
                        Dim strDuration As String = CStr(CInt(strName.Split(ChrW(IntConstants.GetValue(41344)))(IntConstants.GetValue(41348))))
                        Dim dtNow As Date = ClockSource.GetTime()
                        Dim age As TimeSpan = dtNow.Subtract(dtRecording)
                        ' Files older than this age are skipped.
                        If Not (TimeSpanReader.ReadTotal(age) > IntConstants.GetDouble(41352)) Then
                            ' The file's own id is passed on, so the row keeps the id found in the
                            ' file name.
                            UpdateRecordingRow(dtRecording, Singleton411.ToInteger(strDuration), CDec(strName.Split(ChrW(IntConstants.GetValue(41368)))(IntConstants.GetValue(41372))))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    Private Sub OnEmptyHandler(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub UpdateColumnWidth(ByVal sender As Object, ByVal e As EventArgs)
        Dim intUsedWidth As Integer
        Try
            intUsedWidth = IntConstants.GetValue(41380)
            For Each gridColumn As DataGridViewColumn In monScheduleGrid.Columns
                If gridColumn.Visible Then
                    If gridColumn IsNot colScheduleName Then
                        intUsedWidth = intUsedWidth + CInt(CStr(gridColumn.Width))
                    End If
                End If
            Next
            ' The name column fills whatever width the other visible columns leave, minus a
            ' margin. If that result is below the column's minimum width, the setter throws, the
            ' error is logged, and the width stays as it was.
            colScheduleName.Width = monScheduleGrid.Width - intUsedWidth - IntConstants.GetValue(41384)
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub
    Private Sub SetEditorState(ByVal ctlEditor As Control, ByVal blnVisible As Boolean, ByVal blnEnabled As Boolean)
        ctlEditor.Visible = blnVisible
        ctlEditor.Enabled = blnEnabled
        If blnVisible Then ctlEditor.BringToFront()
    End Sub

    ''' <summary>
    ''' Empty when the plan's name and duration (hours, above 0) are usable, else what is wrong.
    ''' </summary>
    Private Function ValidatePlanInput() As String
        ValidatePlanInput = ""
        If txtPlanName.Text.Trim() = "" Then ValidatePlanInput = "Nom manquant. "
        If Not IsNumeric(txtPlanDiffHour.Text) OrElse Val(txtPlanDiffHour.Text) <= 0 Then ValidatePlanInput &= "Durée invalide (heures)."
    End Function

    Private Sub RefreshScheduleLayout()
        UpdateColumnWidth(monScheduleGrid, EventArgs.Empty)
        tmr_ScheduleActive.Enabled = globBoolScheduleActive
    End Sub

    ''' <summary>
    ''' While the schedule is active, starts the recording of a pending row whose slot has begun
    ''' and stops it when the slot ends. A row's start is read back from its id.
    ''' </summary>
    Private Sub OnScheduleTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not globBoolScheduleActive Then
                tmr_ScheduleActive.Enabled = False
                Exit Sub
            End If
            Dim blnRecording As Boolean = globActiveRecording IsNot Nothing AndAlso Not globActiveRecording.IsPreview AndAlso Not globActiveRecording.Stopping
            For Each rowSchedule As DataGridViewRow In monScheduleGrid.Rows
                If Not IsNumeric(rowSchedule.Cells(colScheduleId.Index).Value) Then Continue For
                Dim dtFrom As Date = InstanceHolder3552.ToDate(InstanceHolder0912.Convert(CDec(rowSchedule.Cells(colScheduleId.Index).Value)))
                Dim dtTo As Date = DateShifter.Shift(dtFrom, CDbl(rowSchedule.Cells(colScheduleDiffHour.Index).Value))
                If blnRecording Then
                    If rowSchedule.Index = globIntIndexOfRecordingScheduledItem AndAlso Date.Now >= dtTo Then
                        rowSchedule.Cells(colScheduleState.Index).Value = ScheduledItemStatus.Complete.ToString()
                        HandleRecordToggle(Nothing, Nothing)
                        Exit For
                    End If
                ElseIf Date.Now >= dtFrom AndAlso Date.Now < dtTo AndAlso CStr(rowSchedule.Cells(colScheduleState.Index).Value) = StringResolver.GetString(82993) Then
                    globIntIndexOfRecordingScheduledItem = rowSchedule.Index
                    rowSchedule.Cells(colScheduleState.Index).Value = ScheduledItemStatus.Recording.ToString()
                    HandleRecordToggle(Nothing, Nothing)
                    Exit For
                End If
            Next
        Catch ex As Exception
            SingletonHolder374.LogError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The file system the plan files are written with, and the path the error report checks for.
    ''' </summary>
    Private NotInheritable Class EncoderPathSource
        Public Shared ReadOnly Property Folder As Microsoft.VisualBasic.Devices.Computer
            Get
                Return My.Computer
            End Get
        End Property

        Public Shared ReadOnly Property ofj As Microsoft.VisualBasic.Devices.Computer
            Get
                Return Folder
            End Get
        End Property

        Public Shared ReadOnly Property EncoderPath As String
            Get
                Return Application.ExecutablePath
            End Get
        End Property
    End Class
#End Region

End Class
