Imports System.Reflection
Imports System.Drawing
Imports SynoNor

''' <summary>
''' The capture sources and the screen region.
''' </summary>
Public Class SourcesTests

    Private Shared Function ItemTexts(ByVal cbX As ComboBox) As String()
        Return cbX.Items.Cast(Of ComboboxItem)().Select(Function(o) o.Text).ToArray()
    End Function

    ''' <summary>Runs a test on a started main form whose devices come from the lines given.</summary>
    Private Shared Sub WithDevices(ByVal strDevices As String, ByVal actTest As Action(Of frmMain))
        Dim strFile As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(strFile, strDevices)
        Environment.SetEnvironmentVariable("SYNONOR_DEVICES", strFile)
        Dim frm As frmMain = StartMainForm()
        Try
            actTest(frm)
        Finally
            Environment.SetEnvironmentVariable("SYNONOR_DEVICES", Nothing)
            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If frmOpen IsNot frm Then frmOpen.Close()
            Next
            frm.Close()
            frm.Dispose()
            IO.File.Delete(strFile)
        End Try
    End Sub

    Private Const DevicesTwoCameras As String = "video | Cam A | mon-a | 1280x720@30 640x480@30" & vbLf &
        "video | Cam B | mon-b | 1920x1080@30 inputs=HDMI" & vbLf &
        "audio | Microphone (Cam A) | {aud-a} | active" & vbLf & "audio | Line In | {aud-b} | active"

    <Fact>
    Public Sub DeviceListsShowTheDevicesWithResolutionsAndASettingsPageOpens()
        WithDevices(DevicesTwoCameras, Sub(frm)
                                           Assert.Equal({"Cam A", "Cam B"}, ItemTexts(frm.ddVideoSources0))
                                           Assert.Equal({"Cam A", "Cam B"}, ItemTexts(frm.ddVideoSources1))
                                           Dim itmA As ComboboxItem = CType(frm.ddVideoSources0.Items(0), ComboboxItem)
                                           Assert.Equal("mon-a", itmA.Value)
                                           ' sorted as text: "1280x720" before "640x480"
                                           Assert.Equal({"1280x720", "640x480"}, CType(itmA.Tag, ArrayList).Cast(Of String)().ToArray())
                                           ' the audio list: the "none" entry first, then the devices by name with their ids
                                           Dim lstAudio As ComboboxItem() = frm.cboAudioDevice.Items.Cast(Of ComboboxItem)().ToArray()
                                           Assert.Equal(3, lstAudio.Length)
                                           Assert.Equal({"{aud-b}", "{aud-a}"}, lstAudio.Skip(1).Select(Function(o) CStr(o.Value)).ToArray())
                                           frm.cboAudioDevice.SelectedIndex = 1
                                           Assert.True(frm.btn_AudioSource_Config.Enabled)
                                           frm.cboAudioDevice.SelectedIndex = 0
                                           Assert.False(frm.btn_AudioSource_Config.Enabled)

                                           frm.ddVideoSources0.SelectedIndex = 0
                                           Click(frm.btn_VideoSource1_Device_Config)
                                           Pump(500)
                                           Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) f.Text.Contains("Cam A"))
                                       End Sub)
    End Sub

    ''' <summary>
    ''' The devices file is changed, then a window message (a resize) comes intQuietMs after the last one: the
    ''' device-change check in WndProc.
    ''' </summary>
    Private Shared Sub ChangeDevices(ByVal frm As frmMain, ByVal strDevices As String, ByVal intQuietMs As Integer)
        frm.Width += 1
        IO.File.WriteAllText(Environment.GetEnvironmentVariable("SYNONOR_DEVICES"), strDevices)
        Pump(intQuietMs)
        frm.Width -= 1
        Pump(200)
    End Sub

    <Fact>
    Public Sub RefreshNumbersRepeatedNamesLeavesOutPixelworksAndKeepsTheChoice()
        WithDevices(DevicesTwoCameras, Sub(frm)
                                           frm.ddVideoSources0.SelectedIndex = 0
                                           frm.ddVideoSources1.SelectedIndex = 1
                                           ' Not the default microphone: the device-change check rebuilds the lists.
                                           frm.cboAudioDevice.SelectedIndex = 1
                                           ChangeDevices(frm, "video | Pixelworks | mon-p | 640x480" & vbLf & "video | Cam B | mon-b2 | 640x480" & vbLf &
                                               "video | Cam A | mon-a | 640x480" & vbLf & "video | cam b | mon-b | 320x240" & vbLf & "video | OBS Video | mon-o | 640x480" & vbLf &
                                               "audio | Headset | {aud-c} | active" & vbLf & "audio | Line In | {aud-b} | active", 10500)
                                           Assert.Equal({"Cam B", "Cam A", "cam b (2)", "OBS Video"}, ItemTexts(frm.ddVideoSources0))
                                           Assert.Equal("Cam A", frm.ddVideoSources0.Text)
                                           Assert.Equal("cam b (2)", frm.ddVideoSources1.Text)
                                           Assert.Empty(CType(CType(frm.ddVideoSources0.Items(3), ComboboxItem).Tag, ArrayList))
                                           Assert.Equal(3, frm.cboAudioDevice.Items.Count)
                                           Assert.Equal("{aud-b}", CStr(CType(frm.cboAudioDevice.SelectedItem, ComboboxItem).Value))

                                           ChangeDevices(frm, "", 10500)
                                           Assert.Equal({"No Video Sources Currently Available"}, ItemTexts(frm.ddVideoSources1))
                                           Assert.Equal(0, frm.ddVideoSources0.SelectedIndex)
                                       End Sub)
    End Sub

    <Theory>
    <InlineData(True, False, True)>
    <InlineData(False, True, True)>
    <InlineData(False, False, False)>
    Public Sub SameDeviceForBothVideosSwitchesTheOtherToTheScreenWithTwoStreams(ByVal boolPip As Boolean, ByVal boolDual As Boolean, ByVal boolSwitched As Boolean)
        Using srv As New ServerRunner()
            ServerRunner.ForgetEncoder()
            WithDevices(DevicesTwoCameras, Sub(frm)
                                           frm.btnStart.PerformClick()
                                           Pump(1000)
                                           ServerRunner.SignIn(frm)
                                           frm.mi_PictureInPicture.Checked = boolPip
                                           frm.mi_DualEncodeMode.Checked = boolDual
                                           frm.ddVideoSources0.SelectedIndex = 0
                                           frm.ddVideoSources1.SelectedIndex = 1
                                           frm.rb_VideoSource2_UseDevice.Checked = True
                                           ' The start checks the only screen option of video 2; the switch checks it again.
                                           frm.rb_VideoSource2_Screen_CaptureMonitor.Checked = False
                                           frm.ddVideoSources0.SelectedIndex = 1
                                           Pump(1000)
                                           Assert.Equal(boolSwitched, frm.rb_VideoSource2_UseScreen.Checked)
                                           Assert.Equal(Not boolSwitched, frm.rb_VideoSource2_UseDevice.Checked)
                                           Assert.Equal(boolSwitched, frm.rb_VideoSource2_Screen_CaptureMonitor.Checked)
                                           Assert.True(frm.btn_VideoSource1_Device_Config.Enabled)
                                       End Sub)
        End Using
    End Sub

    ''' <summary>A window message after more than 10 quiet seconds rebuilds the lists when the chosen microphone is not the default one.</summary>
    <Theory>
    <InlineData(0, 10500, True)>
    <InlineData(2, 10500, False)>
    <InlineData(0, 2000, False)>
    Public Sub DeviceChangeCheckRefreshesTheListsWhenTheDefaultMicrophoneIsNotChosen(ByVal intAudio As Integer, ByVal intQuietMs As Integer, ByVal boolRefreshed As Boolean)
        WithDevices(DevicesTwoCameras, Sub(frm)
                                           frm.cboAudioDevice.SelectedIndex = intAudio
                                           ChangeDevices(frm, DevicesTwoCameras & vbLf & "video | Cam C | mon-c | 640x480", intQuietMs)
                                           Assert.Equal(boolRefreshed, ItemTexts(frm.ddVideoSources0).Contains("Cam C"))
                                       End Sub)
    End Sub

    <Fact>
    Public Sub SettingsPageOfADeviceNoLongerPresentOpensNothing()
        WithDevices(DevicesTwoCameras, Sub(frm)
                                           frm.ddVideoSources1.SelectedIndex = 0
                                           IO.File.WriteAllText(Environment.GetEnvironmentVariable("SYNONOR_DEVICES"), "video | Cam B | mon-b | 640x480")
                                           Dim intForms As Integer = Application.OpenForms.Count
                                           Click(frm.btn_VideoSource2_Device_Config)
                                           Pump(1000)
                                           Assert.Equal(intForms, Application.OpenForms.Count)
                                       End Sub)
    End Sub

    ''' <summary>
    ''' The uninstall switch leaves by Application.Exit while the rest of the start still asks its
    ''' questions: the close that follows must end the form once the open dialog is answered.
    ''' </summary>
    <Fact>
    Public Sub ExitAskedWhileADialogIsOpenClosesTheFormAfterIt()
        Dim frm As frmMain = StartMainForm()
        Try
            Using dlgX As New Form()
                AddHandler dlgX.Shown, Sub() Application.Exit()
                dlgX.ShowDialog()
            End Using
            Dim dtEnd As Date = Date.Now.AddSeconds(15)
            Do Until frm.IsDisposed OrElse Date.Now > dtEnd
                Pump(200)
            Loop
            Assert.True(frm.IsDisposed)
        Finally
            If Not frm.IsDisposed Then frm.Dispose()
        End Try
    End Sub

    Private Shared Sub RaiseMouse(ByVal ctl As Control, ByVal strEvent As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal btn As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod(strEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, {New MouseEventArgs(btn, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub RegionIsDraggedResizedAndHandedBackOnOkButEmptyOnCancel()
        Using frmRegion As New frmSelectRegion()
            frmRegion.Show()
            Pump(300)
            Assert.True(frmRegion.btn_OK.Bottom <= frmRegion.ClientSize.Height AndAlso frmRegion.pb_Resize.Bottom <= frmRegion.ClientSize.Height)
            frmRegion.Location = New Point(100, 100)
            RaiseMouse(frmRegion.lbl_Instructions, "OnMouseDown", 10, 10)
            RaiseMouse(frmRegion.lbl_Instructions, "OnMouseUp", 50, 30)
            Assert.Equal(New Point(140, 120), frmRegion.Location)
            Dim szBefore As Size = frmRegion.Size
            RaiseMouse(frmRegion.pb_Resize, "OnMouseDown", 5, 5)
            RaiseMouse(frmRegion.pb_Resize, "OnMouseUp", 45, 25)
            Assert.Equal(New Size(szBefore.Width + 40, szBefore.Height + 20), frmRegion.Size)
            Assert.Equal(New Point(140, 120), frmRegion.Location)
            ' A right-button click on the grip or the label then neither resizes nor moves the window.
            Dim rectBefore As Rectangle = frmRegion.Bounds
            RaiseMouse(frmRegion.pb_Resize, "OnMouseDown", 5, 5, MouseButtons.Right)
            RaiseMouse(frmRegion.pb_Resize, "OnMouseUp", 25, 15, MouseButtons.Right)
            RaiseMouse(frmRegion.lbl_Instructions, "OnMouseDown", 30, 30, MouseButtons.Right)
            RaiseMouse(frmRegion.lbl_Instructions, "OnMouseUp", 60, 40, MouseButtons.Right)
            Assert.Equal(rectBefore, frmRegion.Bounds)
            Dim rectExpected As New Rectangle(frmRegion.Location, frmRegion.Size)
            frmRegion.btn_OK.PerformClick()
            Assert.True(frmRegion.globBoolRegionSelectedOK)
            Assert.Equal(rectExpected, frmRegion.globRectResult)
        End Using
        Using frmRegion As New frmSelectRegion()
            frmRegion.Show()
            Pump(300)
            frmRegion.btn_Cancel.PerformClick()
            Assert.False(frmRegion.globBoolRegionSelectedOK)
            Assert.True(frmRegion.globRectResult.IsEmpty)
        End Using
    End Sub

    ''' <summary>The region link of a source opens the picker (an open one is brought forward); OK hands its rectangle to that source's box, Cancel leaves the box.</summary>
    <Fact>
    Public Sub RegionLinkOpensTheRegionFormBringsItForwardAndOkHandsTheRectangleToItsSource()
        WithDevices(DevicesTwoCameras, Sub(frm)
                                           Dim miClick As MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic)
                                           Dim fnOpen As Func(Of LinkLabel, frmSelectRegion) = Function(llRegion)
                                                                                                   miClick.Invoke(llRegion, {New LinkLabelLinkClickedEventArgs(llRegion.Links(0))})
                                                                                                   Pump(500)
                                                                                                   Return Application.OpenForms.OfType(Of frmSelectRegion)().Single()
                                                                                               End Function
                                           Dim frmRegion As frmSelectRegion = fnOpen(frm.ll_VideoSource2_Screen_SelectRegion)
                                           frmRegion.WindowState = FormWindowState.Minimized
                                           Assert.Same(frmRegion, fnOpen(frm.ll_VideoSource2_Screen_SelectRegion))
                                           Assert.Equal(FormWindowState.Normal, frmRegion.WindowState)
                                           frmRegion.Location = New Point(120, 80)
                                           Dim strRegion As String = New Rectangle(frmRegion.Location, frmRegion.Size).ToString()
                                           frmRegion.btn_OK.PerformClick()
                                           Pump(300)
                                           Assert.Equal(strRegion, frm.txt_VideoSource2_Screen_SelectedRegion.Text)
                                           Assert.Equal("", frm.txt_VideoSource1_Screen_SelectedRegion.Text)

                                           fnOpen(frm.ll_VideoSource2_Screen_SelectRegion).btn_Cancel.PerformClick()
                                           Pump(300)
                                           Assert.Equal(strRegion, frm.txt_VideoSource2_Screen_SelectedRegion.Text)
                                           fnOpen(frm.ll_VideoSource1_Screen_SelectRegion).btn_OK.PerformClick()
                                           Pump(300)
                                           Assert.StartsWith("{X=", frm.txt_VideoSource1_Screen_SelectedRegion.Text)
                                           Assert.Equal(strRegion, frm.txt_VideoSource2_Screen_SelectedRegion.Text)
                                       End Sub)
    End Sub
End Class
