' Schedules recordings from the main form's planning panel. The user picks a calendar day, an hour
' and minute, and a duration in hours. OnStartClick checks that slot against the grid's other
' rows, and UpdateRecordingRow stores it as a row whose id is the start's tick count; it also
' writes or renames a marker file named from id and duration in a folder under Prop.BaseMP4Path,
' which ImportRecordingFiles reads back into rows. txtEditedRowIndex decides whether a save edits
' an existing row or adds a new one. OnScheduleToggle switches the form between editing and active
' layouts through globBoolScheduleActive, and while that flag is set the timer tick starts and
' stops recordings through HandleRecordToggle.
Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Planification des enregistrements"

    ''' <summary>
    ''' Saves the editor's slot once it passes two checks: the start must not lie too far in the
    ''' past, and it must not overlap another row. It then hands the start to UpdateRecordingRow and
    ''' hides the editor. Any conversion error, such as combo text that is not a number, is only
    ''' logged and nothing is saved.
    ''' </summary>
    Private Sub OnStartClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim startDate As Date = monMainCalendar.SelectionRange.Start
            ' The date is built from the calendar's three date parts and the hour and minute combos.
            startDate = New Date(startDate.Year, startDate.Month, startDate.Day, CInt(cboPlanHour.Text), CInt(cboPlanMinute.Text), 0)

            Dim nowDate As Date = Date.Now
            ' The result is positive when the start is in the past. For example, a start ten
            ' minutes ago gives 600 seconds, which is compared with a configured threshold in
            ' seconds.
            Dim elapsed As TimeSpan = nowDate.Subtract(startDate)
            If elapsed.TotalSeconds >= IntConstants.GetDouble(40876) Then
                ShowMessageBox(StringResolver.GetString(98441), IntConstants.GetValue(40884), IntConstants.GetValue(40888), IntConstants.GetValue(40892) <> 0)
                Exit Sub
            End If

            ' The duration text box supplies the hours, so a start at 20:00 with a duration of 2
            ' ends at 22:00.
            Dim endDate As Date = startDate.AddHours(CDbl(txtPlanDiffHour.Text))
            ' While a row is being edited and its index passes a configured bound, the end comes
            ' from that row's own duration cell and the text box is ignored.
            If IsNumeric(txtEditedRowIndex.Text) Then
                If CInt(txtEditedRowIndex.Text) >= IntConstants.GetValue(40896) Then
                    endDate = startDate.AddHours(CDbl(monScheduleGrid.Rows(CInt(txtEditedRowIndex.Text)).Cells(colScheduleDiffHour.Index).Value))
                End If
            End If

            'Vérification si le calendrier n'est pas déjà occupé dans la plage de temps donnée
            For Each rowSchedule As DataGridViewRow In monScheduleGrid.Rows
                ' Skipping the edited row means a slot that is being moved is never compared with
                ' its own old position. The match is made on the index as text.
                If IsNumeric(txtEditedRowIndex.Text) Then
                    If rowSchedule.Index.ToString() = txtEditedRowIndex.Text Then
                        Continue For
                    End If
                End If

                Dim strSchedule As String = CStr(rowSchedule.Cells(colScheduleId.Index).Value)

                ' A row's start is read back from its id. Rows without a numeric id are never
                ' checked for overlap.
                If IsNumeric(strSchedule) Then
                    ' Ids are stored as decimal text of a tick count, so they are parsed as
                    ' Decimal first and then narrowed to Long.
                    Dim dtItemFromDate As Date = funcTicksToDateTime(CLng(CDec(strSchedule)))
                    Dim dtItemToDate As Date = dtItemFromDate.AddHours(CDbl(rowSchedule.Cells(colScheduleDiffHour.Index).Value))

                    ' The flag starts from a configured value, and the checks below can overwrite
                    ' it.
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
                        hdsItemCollision = True
                    End If

                    If hdsItemCollision Then
                        ShowMessageBox(StringResolver.GetString(98621), IntConstants.GetValue(40940), IntConstants.GetValue(40944), IntConstants.GetValue(40948) <> 0)
                        Exit Sub
                    End If
                End If
            Next

            ' A zero capture id tells UpdateRecordingRow to derive the id from startDate's ticks.
            ' The duration argument is used only when a new row is added.
            UpdateRecordingRow(startDate, IntConstants.GetValue(40952), 0D)
            grpPlanEditor.Visible = IntConstants.GetValue(40956) <> 0
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads a date and a duration label into the editor. The calendar moves to the given day, or
    ''' to today if that day is already past; in the past case any running encoder processes are
    ''' killed first. The combos are set by index, so the combo item at index n must read n for
    ''' OnStartClick to read back the same hour and minute.
    ''' </summary>
    Private Sub SetSelectedDate(ByVal selectedDate As Date, ByVal duration As String)
        Try
            lblPlanEditorTitle.Text = StringResolver.GetString(99033) & duration & StringResolver.GetString(99112)
            ' Only the date parts are compared, so a time earlier today still counts as today.
            If selectedDate.Date < monMainCalendar.TodayDate Then
                If EncoderProcessChecker.IsRunning() Then
                    EncoderProcessKiller.KillAll()
                End If
                monMainCalendar.SetDate(Date.Now.Date)
                monMainCalendar.SelectionRange.Start = Date.Now.Date
            Else
                monMainCalendar.SetDate(selectedDate.Date)
                monMainCalendar.SelectionRange.Start = selectedDate.Date
            End If
            cboPlanHour.SelectedIndex = selectedDate.Hour
            cboPlanMinute.SelectedIndex = selectedDate.Minute
            UpdateTimeRemaining()
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Either updates the row named in txtEditedRowIndex or appends a new row, depending on whether
    ''' that box holds a numeric index other than the reset value. Both paths then set the id and
    ''' hour cells, re-sort the grid by id and refresh the pending states. If the new row's marker
    ''' file cannot be written, the method returns before those cells are filled, so that row keeps
    ''' only its name, duration and state.
    ''' </summary>
    Private Sub UpdateRecordingRow(ByVal dtSelectedDate As Date, Optional ByVal intDuration As Integer = -1, Optional ByVal decCaptureId As Decimal = 0D)
        Try
            Dim gridLine As DataGridViewRow = Nothing
            ' The id is the start's tick count. Ids therefore grow with the start time, and
            ' funcTicksToDateTime turns an id back into its start.
            Dim decLocaCaptureId As Decimal = CDec(dtSelectedDate.Ticks)

            If IsNumeric(txtEditedRowIndex.Text) AndAlso txtEditedRowIndex.Text <> StringResolver.GetString(99149) Then
                'Si on est en modif
                gridLine = monScheduleGrid.Rows(CInt(txtEditedRowIndex.Text))
                Dim decOldCaptureId As Decimal
                If IsNumeric(gridLine.Cells(colScheduleId.Index).Value) Then
                    decOldCaptureId = CDec(gridLine.Cells(colScheduleId.Index).Value)
                    Try
                        ' The marker file is named from the id, a separator, the duration and a
                        ' suffix. When editing, the duration cell keeps its value, so only the id
                        ' part of the name changes. If the rename fails the error is logged, and
                        ' the row still takes the new id below.
                        FileIO.FileSystem.MoveFile(funcCombinePath(Prop.BaseMP4Path, StringResolver.GetString(99154), CStr(decOldCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171)), "", "", "", ""), funcCombinePath(Prop.BaseMP4Path, StringResolver.GetString(99154), CStr(decLocaCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171)), "", "", "", ""))
                    Catch ex As Exception
                        subLogErr(New Exception(StringResolver.GetString(99277) & ex.Message), "")
                    End Try
                End If
            Else
                gridLine = monScheduleGrid.Rows(monScheduleGrid.Rows.Add())
                gridLine.Cells(colScheduleName.Index).Value = txtPlanName.Text
                ' The optional default of -1 means no duration was passed. Only a value above the
                ' configured bound replaces the text box duration.
                If intDuration > IntConstants.GetValue(40968) Then
                    gridLine.Cells(colScheduleDiffHour.Index).Value = intDuration.ToString()
                Else
                    gridLine.Cells(colScheduleDiffHour.Index).Value = txtPlanDiffHour.Text
                End If
                gridLine.Cells(colBtnEdit.Index) = CreateLinkCell(StringResolver.GetString(28479))
                gridLine.Cells(colBtnDelete.Index) = CreateLinkCell(StringResolver.GetString(83084))
                gridLine.Cells(colScheduleState.Index).Value = StringResolver.GetString(82993)
                SaveSettings(IntConstants.GetValue(40972) <> 0)
                Try
                    ' Writes the leading part of My.Settings.LastInterface as UTF-8 into the new
                    ' marker file. The append flag comes from configuration.
                    TextFileWriter.Write(My.Computer.FileSystem, funcCombinePath(Prop.BaseMP4Path, StringResolver.GetString(99154), decLocaCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171), "", "", "", ""), Strings.Left(My.Settings.LastInterface, IntConstants.GetValue(40976)), IntConstants.GetValue(40980) <> 0, System.Text.Encoding.UTF8)
                Catch ex As Exception
                    subLogErr(ex, "")
                    MessageBox.Show(StringResolver.GetString(99180) & ex.Message)
                    Exit Sub
                End Try
            End If

            ' ImportRecordingFiles passes the id taken from the file name, so the row keeps
            ' exactly that id instead of one recomputed from the converted date.
            If decCaptureId > 0D Then
                decLocaCaptureId = decCaptureId
            End If
            ' The id text is formatted with a pattern made of one configured character repeated a
            ' configured number of times.
            gridLine.Cells(colScheduleId.Index).Value = decLocaCaptureId.ToString(New String(ChrW(IntConstants.GetValue(40988)), IntConstants.GetValue(40992)))
            gridLine.Cells(colScheduleHour.Index).Value = dtSelectedDate.ToString(StringResolver.GetString(83025))
            ' Sorting reorders the rows, so a row index taken before this call may name a
            ' different row afterwards.
            monScheduleGrid.Sort(colScheduleId, IntConstants.GetValue(40996))
            ' The count passed here is not used afterwards. The call is made to refresh each row's
            ' state cell.
            Dim intPendingRows As Integer = IntConstants.GetValue(41000)
            UpdatePendingRows(intPendingRows)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the plan's name and duration and reports every problem in one message. When the
    ''' input is valid it resets the edit index, so the next save adds a row, preloads the editor
    ''' with the current time and the duration, and shows the editor. pnlPlanDetails changes state
    ''' before validation, so it changes even when validation fails.
    ''' </summary>
    Private Sub OnApplyClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            pnlPlanDetails.Enabled = IntConstants.GetValue(41004) <> 0
            Dim strValidation As String = ValidatePlanInput()
            If strValidation <> "" Then
                ShowMessageBox(StringResolver.GetString(99348) & strValidation, IntConstants.GetValue(41012), IntConstants.GetValue(41016), IntConstants.GetValue(41020) <> 0)
                Exit Sub
            End If
            txtEditedRowIndex.Text = StringResolver.GetString(99149)
            SetSelectedDate(DateTime.Now, txtPlanDiffHour.Text)
            SetEditorState(grpPlanEditor, IntConstants.GetValue(41024) <> 0, IntConstants.GetValue(41028) <> 0)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub OnScheduleGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        Try
            ' Clicks on configured row or column indices, such as the headers, are ignored.
            If e.RowIndex = IntConstants.GetValue(41032) OrElse e.ColumnIndex = IntConstants.GetValue(41036) Then
                Exit Sub
            End If

            Dim gridLine As DataGridViewRow = monScheduleGrid.Rows(e.RowIndex)
            Dim gridColumn As DataGridViewColumn = gridLine.Cells(e.ColumnIndex).OwningColumn

            ' Only link cells act, and these are the edit and delete cells that UpdateRecordingRow
            ' creates.
            If Not TypeOf gridLine.Cells(e.ColumnIndex) Is DataGridViewLinkCell Then Exit Sub

            If gridColumn Is colBtnDelete Then
                If IsNumeric(gridLine.Cells(colScheduleId.Index).Value) Then
                    Dim decLocaCaptureId As Decimal = CDec(gridLine.Cells(colScheduleId.Index).Value)
                    Try
                        ' The file path is rebuilt in the same way as in UpdateRecordingRow, so
                        ' the row's id and duration must still match the file name.
                        System.IO.File.Delete(funcCombinePath(Prop.BaseMP4Path, StringResolver.GetString(99154), CStr(decLocaCaptureId.ToString() & StringResolver.GetString(7722) & gridLine.Cells(colScheduleDiffHour.Index).Value & StringResolver.GetString(99171)), "", "", "", ""))
                    Catch ex As Exception
                        subLogErr(New Exception(StringResolver.GetString(99538) & ex.Message), "")
                    End Try
                End If

                ' The row is removed even if the id is not numeric or the file could not be
                ' deleted, once the grid has finished handling the click.
                BeginInvoke(New Action(Sub() monScheduleGrid.Rows.Remove(gridLine)))
            ElseIf gridColumn Is colBtnEdit Then
                ' The edit index is stored before the id is parsed, so a row without a numeric id
                ' leaves the index set while the editor stays closed.
                txtEditedRowIndex.Text = CStr(gridLine.Index)
                SetSelectedDate(funcTicksToDateTime(CLng(CDec(gridLine.Cells(colScheduleId.Index).Value))), CStr(gridLine.Cells(colScheduleDiffHour.Index).Value))
                SetEditorState(grpPlanEditor, IntConstants.GetValue(41040) <> 0, IntConstants.GetValue(41044) <> 0)
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The button's current text chooses the action. Text containing the first resource does
    ''' nothing, text containing the second deactivates the schedule, and any other text activates
    ''' it. Contains is case-sensitive and the resources are lowercased, so a match depends on the
    ''' button text's casing.
    ''' </summary>
    Private Sub OnScheduleToggle(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If btnScheduleToggle.Text.Contains(LCase(Trim(StringResolver.GetString(99609)))) Then
                Exit Sub
            End If

            If btnScheduleToggle.Text.Contains(LCase(Trim(StringResolver.GetString(99634)))) Then
                ' Each branch checks the flag, so a click whose text does not match the current
                ' state does nothing.
                If Not globBoolScheduleActive Then
                    Exit Sub
                End If
                btnScheduleToggle.Text = StringResolver.GetString(99673)
                btnScheduleToggle.Refresh()
                subLog(StringResolver.GetString(99702))
                ' A call from code passes Nothing as sender; it skips both prompts and leaves any
                ' running recording alone.
                If sender IsNot Nothing Then
                    ' Only a real recording, meaning neither a preview nor one that is already
                    ' stopping, needs confirmation. If the user declines, the method exits with
                    ' the button still showing the intermediate text set above.
                    If globActiveRecording IsNot Nothing AndAlso Not globActiveRecording.IsPreview AndAlso Not globActiveRecording.Stopping Then
                        If ShowMessageBox(StringResolver.GetString(99747), IntConstants.GetValue(41048), IntConstants.GetValue(41052), IntConstants.GetValue(41056) <> 0) = IntConstants.GetValue(41060) Then
                            HandleRecordToggle(Nothing, Nothing)
                        Else
                            Exit Sub
                        End If
                    End If
                    ShowMessageBox(StringResolver.GetString(99967), IntConstants.GetValue(41064), IntConstants.GetValue(41068), IntConstants.GetValue(41072) <> 0)
                End If
                ' Restores the editing layout by moving the planning panel and the schedule list
                ' back to their editing hosts and showing the edit and delete columns.
                pnlPlanning.Parent = pnlScheduleHost
                colBtnEdit.Visible = IntConstants.GetValue(41076) <> 0
                colBtnDelete.Visible = IntConstants.GetValue(41080) <> 0
                pnlScheduleList.Anchor = IntConstants.GetValue(41084)
                pnlScheduleList.Parent = pnlPlanEditorFrame.Parent
                pnlScheduleList.Width = IntConstants.GetValue(41088)
                pnlScheduleList.Height = IntConstants.GetValue(41092)
                pnlScheduleList.Refresh()
                pnlPreview.Visible = IntConstants.GetValue(41096) <> 0
                pnlRecording.Visible = IntConstants.GetValue(41100) <> 0
                pnlOptions.Visible = IntConstants.GetValue(41104) <> 0
                btnScheduleToggle.Text = StringResolver.GetString(52862)
                btnStartRecording.Enabled = IntConstants.GetValue(41108) <> 0
                btnStartPreview.Enabled = IntConstants.GetValue(41112) <> 0
                btnSettings.Enabled = IntConstants.GetValue(41116) <> 0
                btnSources.Enabled = IntConstants.GetValue(41120) <> 0
                lblScheduleActive.Visible = IntConstants.GetValue(41124) <> 0
                ' The timer is not disabled here. The next tick sees the flag and turns itself
                ' off.
                globBoolScheduleActive = IntConstants.GetValue(41128) <> 0
                SaveSettings(IntConstants.GetValue(41132) <> 0)
            Else
                If globBoolScheduleActive Then
                    Exit Sub
                End If
                ' Activation is refused when the grid is empty or every row's start has already
                ' passed.
                subLog(StringResolver.GetString(100008))
                Dim intPendingRows As Integer = IntConstants.GetValue(41136)
                UpdatePendingRows(intPendingRows)
                ' For example, three rows all in the past produce the message and exit. Three rows
                ' with one in the past continue, and the confirmation below may appear.
                If monScheduleGrid.Rows.Count = 0 OrElse intPendingRows = monScheduleGrid.Rows.Count Then
                    ShowMessageBox(StringResolver.GetString(100049), IntConstants.GetValue(41140), IntConstants.GetValue(41144), IntConstants.GetValue(41148) <> 0)
                    Exit Sub
                End If
                If intPendingRows > IntConstants.GetValue(41152) Then
                    If ShowMessageBox(StringResolver.GetString(100195), IntConstants.GetValue(41156), IntConstants.GetValue(41160), IntConstants.GetValue(41164) <> 0) <> IntConstants.GetValue(41168) Then
                        Exit Sub
                    End If
                End If
                pnlPlanEditorFrame.Visible = IntConstants.GetValue(41172) <> 0
                colBtnEdit.Visible = IntConstants.GetValue(41176) <> 0
                colBtnDelete.Visible = IntConstants.GetValue(41180) <> 0
                ' Builds the active layout: the first tab is selected, the list fills the schedule
                ' host, and the recording panel takes the preview panel's place.
                tabMain.SelectedTab = tabMain.TabPages(0)
                pnlPlanning.Parent = pnlMainHost
                pnlScheduleList.Height = pnlScheduleHost.Height - IntConstants.GetValue(41184)
                pnlScheduleList.Anchor = IntConstants.GetValue(41188)
                pnlScheduleList.Parent = pnlScheduleHost
                pnlScheduleList.Width = pnlScheduleHost.Width
                pnlScheduleList.Refresh()
                pnlRecording.Parent = pnlPreview.Parent
                pnlRecording.Anchor = pnlPreview.Anchor
                pnlRecording.Location = pnlPreview.Location
                pnlPreview.Visible = IntConstants.GetValue(41192) <> 0
                pnlRecording.Visible = IntConstants.GetValue(41196) <> 0
                pnlOptions.Visible = IntConstants.GetValue(41200) <> 0
                btnScheduleToggle.Text = StringResolver.GetString(99634)
                btnStartRecording.Enabled = IntConstants.GetValue(41204) <> 0
                btnStartPreview.Enabled = IntConstants.GetValue(41208) <> 0
                btnSettings.Enabled = IntConstants.GetValue(41212) <> 0
                btnSources.Enabled = IntConstants.GetValue(41216) <> 0
                globBoolScheduleActive = IntConstants.GetValue(41220) <> 0
                lblScheduleActive.Visible = IntConstants.GetValue(41224) <> 0
                ' Resizes the name column and enables the timer to match the flag set just above.
                RefreshScheduleLayout()
            End If
        Catch ex As Exception
            subLogErr(ex, "")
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

    ''' <summary>
    ''' Shows how far the selected start is from now, as a positive span in both directions, with
    ''' different text for past and future. For example, a selection of 18:30 at 18:00 gives 1800
    ''' seconds in the future. It exits when nothing is selected or a combo sits at a configured
    ''' index.
    ''' </summary>
    Private Sub UpdateTimeRemaining()
        Try
            If monMainCalendar.SelectionRange Is Nothing OrElse cboPlanHour.SelectedIndex = IntConstants.GetValue(41228) OrElse cboPlanMinute.SelectedIndex = IntConstants.GetValue(41232) Then
                Exit Sub
            End If

            Dim dtSelected As Date = monMainCalendar.SelectionRange.Start
            dtSelected = New Date(dtSelected.Year, dtSelected.Month, dtSelected.Day, CInt(cboPlanHour.Text), CInt(cboPlanMinute.Text), 0)

            Dim remaining As TimeSpan
            If dtSelected <= Date.Now Then
                Dim dtNow As Date = DateTime.Now
                remaining = dtNow.Subtract(dtSelected)
                lblViewSelectedDateHour.Text = StringResolver.GetString(100385) & funcSecsToLongTimeString_New(CLng(Math.Round(remaining.TotalSeconds)), IntConstants.GetValue(41268) <> 0, IntConstants.GetValue(41272) <> 0, IntConstants.GetValue(41276) <> 0) & StringResolver.GetString(100424)
            Else
                remaining = dtSelected.Subtract(DateTime.Now)
                lblViewSelectedDateHour.Text = StringResolver.GetString(100385) & funcSecsToLongTimeString_New(CLng(Math.Round(remaining.TotalSeconds)), IntConstants.GetValue(41280) <> 0, IntConstants.GetValue(41284) <> 0, IntConstants.GetValue(41288) <> 0) & StringResolver.GetString(100435)
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Incrémenter le décompte des en-attentes
    ''' </summary>
    Private Sub UpdatePendingRows(Optional ByRef intPendingRows As Integer = 0)
        ' The count is ByRef and is added to the caller's current value, so callers set their
        ' starting value before the call.
        Try
            ' Rows whose start is before now are counted and marked with the past state. All other
            ' rows, including rows without a numeric id, get the normal state.
            For Each gridLine As DataGridViewRow In monScheduleGrid.Rows
                Dim strSchedule As String = CStr(gridLine.Cells(colScheduleId.Index).Value)
                If IsNumeric(strSchedule) Then
                    If funcTicksToDateTime(CLng(CDec(strSchedule))) < DateTime.Now Then
                        intPendingRows = intPendingRows + IntConstants.GetValue(41296)
                        gridLine.Cells(colScheduleState.Index).Value = StringResolver.GetString(100456)
                        Continue For
                    End If
                End If
                gridLine.Cells(colScheduleState.Index).Value = StringResolver.GetString(82993)
            Next
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub ImportRecordingFiles()
        Try
            ' Without the marker folder there is nothing to import.
            If Not IO.Directory.Exists(funcCombinePath(Prop.BaseMP4Path, StringResolver.GetString(99154), "", "", "", "", "")) Then
                Exit Sub
            End If
            ' Resetting the edit index makes each call to UpdateRecordingRow below add a new row.
            txtEditedRowIndex.Text = StringResolver.GetString(99149)
            Dim arrFiles As String() = System.IO.Directory.GetFiles(funcCombinePath(Prop.BaseMP4Path, StringResolver.GetString(99154), "", "", "", "", ""), StringResolver.GetString(100471))
            For Each strFile As String In arrFiles
                Dim strName As String = IO.Path.GetFileNameWithoutExtension(strFile)
                ' A usable name splits on the separator into a configured number of parts and is
                ' numeric once the separator is removed. One configured part is read as ticks and
                ' another as the duration in hours.
                If strName.Split(ChrW(IntConstants.GetValue(41312))).Length = IntConstants.GetValue(41316) Then
                    If IsNumeric(strName.Replace(StringResolver.GetString(7722), "")) Then
                        Dim dtRecording As Date = funcTicksToDateTime(CLng(CDec(strName.Split(ChrW(IntConstants.GetValue(41328)))(IntConstants.GetValue(41332)))))
                        ' Passing the duration through CInt normalises it, so "02" becomes "2".
                        Dim strDuration As String = CStr(CInt(strName.Split(ChrW(IntConstants.GetValue(41344)))(IntConstants.GetValue(41348))))
                        Dim dtNow As Date = Date.Now
                        Dim age As TimeSpan = dtNow.Subtract(dtRecording)
                        ' Files whose start lies more than a configured number of seconds in the
                        ' past are skipped, while files for future starts are imported.
                        If Not (age.TotalSeconds > IntConstants.GetDouble(41352)) Then
                            UpdateRecordingRow(dtRecording, CInt(strDuration), CDec(strName.Split(ChrW(IntConstants.GetValue(41368)))(IntConstants.GetValue(41372))))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub OnEmptyHandler(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Gives the name column whatever width is left. That is the grid width minus a configured
    ''' starting value, minus the widths of the other visible columns, minus a configured margin.
    ''' Hidden columns such as edit and delete in the active layout free their width for the name.
    ''' </summary>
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
            colScheduleName.Width = monScheduleGrid.Width - intUsedWidth - IntConstants.GetValue(41384)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub
    Private Sub SetEditorState(ByVal ctlEditor As Control, ByVal blnVisible As Boolean, ByVal blnEnabled As Boolean)
        ctlEditor.Visible = blnVisible
        ctlEditor.Enabled = blnEnabled
        ' BringToFront runs only when the control is shown, so it draws above sibling panels.
        If blnVisible Then ctlEditor.BringToFront()
    End Sub

    ''' <summary>
    ''' Empty when the plan's name and duration (hours, above 0) are usable, else what is wrong.
    ''' </summary>
    Private Function ValidatePlanInput() As String
        ValidatePlanInput = ""
        If txtPlanName.Text.Trim() = "" Then ValidatePlanInput = "Nom manquant. "
        ' IsNumeric is checked before Val, so values such as "abc", "0" or "-1" are rejected. The
        ' messages add up, so an empty name with "abc" returns both.
        If Not IsNumeric(txtPlanDiffHour.Text) OrElse Val(txtPlanDiffHour.Text) <= 0 Then ValidatePlanInput &= "Durée invalide (heures)."
    End Function

    Private Sub RefreshScheduleLayout()
        UpdateColumnWidth(monScheduleGrid, EventArgs.Empty)
        ' The timer runs only while the schedule is active.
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
            ' Computed once per tick before the loop, so a recording started in this tick is not
            ' seen until the next one.
            Dim blnRecording As Boolean = globActiveRecording IsNot Nothing AndAlso Not globActiveRecording.IsPreview AndAlso Not globActiveRecording.Stopping
            For Each rowSchedule As DataGridViewRow In monScheduleGrid.Rows
                If Not IsNumeric(rowSchedule.Cells(colScheduleId.Index).Value) Then Continue For
                Dim dtFrom As Date = funcTicksToDateTime(CLng(CDec(rowSchedule.Cells(colScheduleId.Index).Value)))
                Dim dtTo As Date = dtFrom.AddHours(CDbl(rowSchedule.Cells(colScheduleDiffHour.Index).Value))
                ' While recording, only the row remembered when the recording started is checked.
                ' It is marked Complete and the recording is stopped once its end is reached.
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
            subLogErr(ex, "")
        End Try
    End Sub
#End Region

End Class
