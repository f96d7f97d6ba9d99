Imports System.Reflection
Imports SynoNor

''' <summary>
''' The output entries editor (frmMain.OutputEntries) and the scheduler (frmMain.Scheduler), through the form's
''' controls and handlers. Dialogs are answered before FormRunner's closer reaches them.
''' </summary>
Public Class EntriesSchedulerTests

    ''' <summary>
    ''' The started form, its slots emptied (an earlier test's plan files bring them back), its dialogs
    ''' from then on answered with dlgAnswer by FormRunner's closer.
    ''' </summary>
    Private Shared Function StartForm(ByVal dlgAnswer As DialogResult) As frmMain
        Dim frm As frmMain = StartMainForm()
        DialogAnswer = dlgAnswer
        frm.monScheduleGrid.Rows.Clear()
        Return frm
    End Function

    ''' <summary>Clicks a remove link; its confirmation gets the answer StartForm set.</summary>
    Private Shared Sub ClickRemoveLink(ByVal llX As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(llX, {New LinkLabelLinkClickedEventArgs(llX.Links(0))})
    End Sub

    ''' <summary>A user's choice in a list: the selection and the SelectionChangeCommitted that only a user's choice raises.</summary>
    Private Shared Sub Choose(ByVal cboX As ComboBox, ByVal intIndex As Integer)
        cboX.SelectedIndex = intIndex
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cboX, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub PresetEntryIsAddedChangedAppliedAndRemoved()
        Dim frm As frmMain = StartForm(DialogResult.Yes)
        Try
            Dim cboList As ComboBox = frm.cb_VideoSource1_Quality_PresetEditor
            Choose(cboList, 0)
            frm.txt_VideoSource1_Quality_PresetName.Text = "HD"
            frm.cb_VideoSource1_Preset_Framerate.SelectedIndex = 1
            frm.cb_VideoSource1_Preset_ConstantBitrate.Checked = True
            Click(frm.btn_VideoSource1_Quality_AddPreset_Save)
            Assert.Equal(2, cboList.Items.Count)
            Dim itmX As ComboboxItem = CType(cboList.Items(1), ComboboxItem)
            Assert.Equal("HD", itmX.Text)
            ' the new preset is stored with its CBR box checked (the last field)
            Assert.Equal("25str58313str92992str58313str92999str583131", CStr(itmX.Value))

            ' the user's choice of the entry loads it
            frm.txt_VideoSource1_Quality_PresetName.Text = ""
            Choose(cboList, 1)
            Assert.Equal("HD", frm.txt_VideoSource1_Quality_PresetName.Text)
            Assert.True(frm.ll_VideoSource1_Quality_RemovePreset.Enabled)
            frm.txt_VideoSource1_Quality_PresetName.Text = "HD 720"
            Click(frm.btn_VideoSource1_Quality_AddPreset_Save)
            Assert.Equal(2, cboList.Items.Count)
            Assert.Equal("HD 720", CType(cboList.Items(1), ComboboxItem).Text)

            Click(frm.btn_VideoSource1_Quality_AddPreset_Close)
            Assert.Equal({"HD 720"}, frm.cboVideoQuality1.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
            Assert.Equal("HD 720", frm.cboVideoQuality1.Text)
            Assert.False(frm.pnl_TPVideoQuality1_PresetEditor.Visible)

            Choose(cboList, 1)
            ClickRemoveLink(frm.ll_VideoSource1_Quality_RemovePreset)
            Assert.Equal(1, cboList.Items.Count)
            Assert.Equal(0, cboList.SelectedIndex)
            Assert.Equal("str92985", frm.cb_VideoSource1_Preset_Framerate.Text)
            Assert.False(frm.ll_VideoSource1_Quality_RemovePreset.Enabled)
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    <Theory>
    <InlineData("", 1)>
    <InlineData(" hd ", 2)>
    Public Sub PresetNameEmptyOrRepeatedIsRefused(ByVal strName As String, ByVal intCount As Integer)
        Dim frm As frmMain = StartForm(DialogResult.OK)
        Try
            Dim cboList As ComboBox = frm.cb_VideoSource2_Quality_PresetEditor
            If intCount > 1 Then
                cboList.SelectedIndex = 0
                frm.txt_VideoSource2_Quality_PresetName.Text = "HD"
                Click(frm.btn_VideoSource2_Quality_AddPreset_Save)
            End If
            cboList.SelectedIndex = 0
            frm.txt_VideoSource2_Quality_PresetName.Text = strName
            Click(frm.btn_VideoSource2_Quality_AddPreset_Save)
            Assert.Equal(intCount, cboList.Items.Count)
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub NetworkEntryIsAddedChangedAndRemovedFromBothLists()
        Dim frm As frmMain = StartForm(DialogResult.Yes)
        Try
            Dim cboEdit As ComboBox = frm.cb_VideoSource1_Network_EditPresets_AddressList
            cboEdit.SelectedIndex = 0
            frm.txt_VideoSource1_Network_EditPresets_DeviceName.Text = "Cam"
            frm.txt_VideoSource1_Network_EditPresets_DeviceURL.Text = "rtsp:str64740cam/live"
            frm.txt_VideoSource1_Network_EditPresets_DeviceUsername.Text = "alice"
            frm.txt_VideoSource1_Network_EditPresets_DevicePassword.Text = "s3cret"
            Click(frm.btn_VideoSource1_Network_EditPresets_Device_SaveDevice)
            Assert.Equal(2, cboEdit.Items.Count)
            For Each cboX As ComboBox In {frm.cb_VideoSource1_Network_AddressList, frm.cb_VideoSource2_Network_AddressList}
                Assert.Equal("Cam", cboX.Items.Cast(Of ComboboxItem)().Single().Text)
            Next
            ' the user and password are stored encrypted; the address chosen reads them back whole (BuildDisplayText,
            ' whose one caller, the preview or recording start, keeps only the part after them for the PTZ address)
            Assert.DoesNotContain("s3cret", CStr(CType(frm.cb_VideoSource1_Network_AddressList.Items(0), ComboboxItem).Description))
            frm.cb_VideoSource1_Network_AddressList.SelectedIndex = 0
            Assert.Equal("rtsp:str64740alicestr7708s3cretstr15801cam/live", CallPrivate(frm, "BuildDisplayText", 0))

            frm.txt_VideoSource1_Network_EditPresets_DeviceName.Text = "Cam 2"
            Click(frm.btn_VideoSource1_Network_EditPresets_Device_SaveDevice)
            Assert.Equal("Cam 2", CType(frm.cb_VideoSource2_Network_AddressList.Items(0), ComboboxItem).Text)

            ClickRemoveLink(frm.ll_VideoSource1_Network_EditPresets_RemovePreset)
            Assert.Equal(1, cboEdit.Items.Count)
            Assert.Empty(frm.cb_VideoSource1_Network_AddressList.Items)
            Assert.Empty(frm.cb_VideoSource2_Network_AddressList.Items)

            ' An entry added and then changed in the second output's editor is changed in both lists, and its
            ' remove link removes it from that editor and both lists.
            frm.cb_VideoSource2_Network_EditPresets_AddressList.SelectedIndex = 0
            frm.txt_VideoSource2_Network_EditPresets_DeviceName.Text = "Cam B"
            frm.txt_VideoSource2_Network_EditPresets_DeviceURL.Text = "rtsp:str64740camb/live"
            Click(frm.btn_VideoSource2_Network_EditPresets_Device_SaveDevice)
            frm.txt_VideoSource2_Network_EditPresets_DeviceName.Text = "Cam C"
            Click(frm.btn_VideoSource2_Network_EditPresets_Device_SaveDevice)
            For Each cboX As ComboBox In {frm.cb_VideoSource1_Network_AddressList, frm.cb_VideoSource2_Network_AddressList}
                Assert.Equal("Cam C", cboX.Items.Cast(Of ComboboxItem)().Single().Text)
            Next
            ClickRemoveLink(frm.ll_VideoSource2_Network_EditPresets_RemovePreset)
            Assert.Equal(1, frm.cb_VideoSource2_Network_EditPresets_AddressList.Items.Count)
            Assert.Empty(frm.cb_VideoSource1_Network_AddressList.Items)
            Assert.Empty(frm.cb_VideoSource2_Network_AddressList.Items)
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    <Theory>
    <InlineData("", "rtsp:str64740cam", "", "")>
    <InlineData("Cam", "rtsp://cam", "", "")>
    <InlineData("Cam", "rtsp:str64740cam", "user", "")>
    Public Sub NetworkEntryWithMissingPartsIsRefused(ByVal strName As String, ByVal strUrl As String, ByVal strUser As String, ByVal strPassword As String)
        Dim frm As frmMain = StartForm(DialogResult.OK)
        Try
            frm.cb_VideoSource2_Network_EditPresets_AddressList.SelectedIndex = 0
            frm.txt_VideoSource2_Network_EditPresets_DeviceName.Text = strName
            frm.txt_VideoSource2_Network_EditPresets_DeviceURL.Text = strUrl
            frm.txt_VideoSource2_Network_EditPresets_DeviceUsername.Text = strUser
            frm.txt_VideoSource2_Network_EditPresets_DevicePassword.Text = strPassword
            Click(frm.btn_VideoSource2_Network_EditPresets_Device_SaveDevice)
            Assert.Equal(1, frm.cb_VideoSource2_Network_EditPresets_AddressList.Items.Count)
            Assert.Empty(frm.cb_VideoSource2_Network_AddressList.Items)
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>A user's click on the first slot's cell of that column, through the grid's own mouse handling.</summary>
    Private Shared Sub ClickCell(ByVal frm As frmMain, ByVal colX As DataGridViewColumn)
        Dim rctX As Drawing.Rectangle = frm.monScheduleGrid.GetCellDisplayRectangle(colX.Index, 0, False)
        GetType(DataGridView).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.monScheduleGrid, {New MouseEventArgs(MouseButtons.Left, 1, rctX.X + 5, rctX.Y + 5, 0)})
        Pump(300)
    End Sub

    ''' <summary>
    ''' A slot for the next minute is added through Ajouter and OK; the schedule, switched on, starts its
    ''' recording at that time and stops it at its end; its delete link removes the row and its plan file.
    ''' </summary>
    <Fact>
    Public Sub ActiveScheduleStartsAndStopsTheRecordingOfASlotAndTheSlotIsDeleted()
        Dim frm As frmMain = StartForm(DialogResult.Yes)
        Try
            frm.txtChannel.Text = "chan"
            frm.txtParamTitle.Text = "Cours"
            frm.cboAudioDevice.SelectedIndex = frm.cboAudioDevice.Items.Cast(Of Object)().ToList().FindIndex(Function(o) o.ToString().Contains("Microphone"))
            frm.txtPlanName.Text = "Cours"
            frm.txtPlanDiffHour.Text = "0.002"
            Click(frm.btn_Scheduler_AddNewItem)
            If Date.Now.Second >= 55 Then Pump((61 - Date.Now.Second) * 1000)
            Dim dtStart As Date = Date.Today.AddHours(Date.Now.Hour).AddMinutes(Date.Now.Minute + 1)
            frm.monMainCalendar.SetDate(dtStart.Date)
            frm.cboPlanHour.SelectedIndex = dtStart.Hour
            frm.cboPlanMinute.SelectedIndex = dtStart.Minute
            Click(frm.btn_AddScheduledItem_Add)
            Assert.Equal(dtStart.Ticks.ToString(), CStr(frm.monScheduleGrid.Rows(0).Cells(frm.colScheduleId.Index).Value))
            Dim strPlan As String = IO.Path.Combine(Prop.BaseMP4Path, "str99154", dtStart.Ticks & "str77220.002str99171")
            Assert.True(IO.File.Exists(strPlan))

            Click(frm.btnScheduleToggle)
            Assert.True(frm.tmr_ScheduleActive.Enabled)
            Do Until frm.btnStartRecording.Text <> "str26400" OrElse Date.Now > dtStart.AddSeconds(10)
                Pump(200)
            Loop
            Assert.NotEqual("str26400", frm.btnStartRecording.Text)
            Do Until frm.btnStartRecording.Text = "str26400" OrElse Date.Now > dtStart.AddSeconds(30)
                Pump(200)
            Loop
            Assert.Equal("str26400", frm.btnStartRecording.Text)

            Click(frm.btnScheduleToggle)
            Pump(1500)
            Assert.False(frm.tmr_ScheduleActive.Enabled)
            ClickCell(frm, frm.colBtnDelete)
            Assert.Equal(0, frm.monScheduleGrid.Rows.Count)
            Assert.False(IO.File.Exists(strPlan), "plan")
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ajouter refuses an empty name; OK refuses a slot in the past and one overlapping another, adds
    ''' one tomorrow, and moves it when it is edited.
    ''' </summary>
    <Fact>
    Public Sub SlotWithEmptyNameInThePastOrOverlappingIsRefusedAndASlotIsAddedAndEdited()
        Dim frm As frmMain = StartForm(DialogResult.OK)
        Try
            frm.txtPlanName.Text = ""
            Click(frm.btn_Scheduler_AddNewItem)
            Assert.Equal("", frm.txtEditedRowIndex.Text)
            frm.txtPlanName.Text = "Cours"
            Click(frm.btn_Scheduler_AddNewItem)
            Dim dtStart As Date = Date.Today.AddDays(1).AddHours(frm.cboPlanHour.SelectedIndex).AddMinutes(frm.cboPlanMinute.SelectedIndex)
            frm.monMainCalendar.SetDate(Date.Today.AddDays(-1))
            Click(frm.btn_AddScheduledItem_Add)
            Assert.Equal(0, frm.monScheduleGrid.Rows.Count)
            frm.monMainCalendar.SetDate(dtStart.Date)
            Click(frm.btn_AddScheduledItem_Add)
            Assert.Equal(1, frm.monScheduleGrid.Rows.Count)
            Click(frm.btn_Scheduler_AddNewItem)
            frm.monMainCalendar.SetDate(dtStart.Date)
            Click(frm.btn_AddScheduledItem_Add)
            Assert.Equal(1, frm.monScheduleGrid.Rows.Count)

            frm.cboPlanHour.SelectedIndex = (dtStart.Hour + 1) Mod 24
            ClickCell(frm, frm.colBtnEdit)
            Assert.Equal(dtStart.Hour, frm.cboPlanHour.SelectedIndex)
            frm.monMainCalendar.SetDate(dtStart.AddDays(1).Date)
            Click(frm.btn_AddScheduledItem_Add)
            Assert.Equal(dtStart.AddDays(1).Ticks.ToString(), CStr(frm.monScheduleGrid.Rows(0).Cells(frm.colScheduleId.Index).Value))
            ClickCell(frm, frm.colBtnDelete)
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EmptyScheduleIsNotSwitchedOn()
        Dim frm As frmMain = StartForm(DialogResult.OK)
        Try
            Click(frm.btnScheduleToggle)
            Pump(1500)
            Assert.False(frm.tmr_ScheduleActive.Enabled)
            Assert.True(frm.btnStartRecording.Enabled)
        Finally
            DialogAnswer = DialogResult.None
            frm.Close()
            frm.Dispose()
        End Try
    End Sub
End Class
