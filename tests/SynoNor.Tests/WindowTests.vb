Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Drawing
Imports System.Reflection
Imports SynoNor

''' <summary>
''' Drag and drop, the status light, closing, the window's menus.
''' </summary>
Public Class WindowTests

    Private Shared Function GetField(ByVal frm As frmMain, ByVal strName As String) As Object
        Return GetType(frmMain).GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
    End Function

    Private Shared Function CloseForm(ByVal frm As frmMain) As Double
        Dim dtStart As Date = Date.Now
        frm.Close()
        Do While Not frm.IsDisposed AndAlso Date.Now.Subtract(dtStart).TotalSeconds < 20
            Pump(100)
        Loop
        Return Date.Now.Subtract(dtStart).TotalSeconds
    End Function

    <Fact>
    Public Sub DisplayMenuItemsShowTheirWindowAndTheMenuReflectsIt()
        Dim frm As frmMain = StartMainForm()
        Try
            frm.mnuMonitoringDisplay.PerformClick()
            frm.AdvancedToolStrip.ShowDropDown()
            Pump(300)
            Assert.True(frm.frmMonitoringDisplay.Visible)
            Assert.True(frm.mnuMonitoringDisplay.Checked)
            Assert.False(frm.mnuSecondaryDisplay.Checked)
            frm.AdvancedToolStrip.HideDropDown()
            frm.frmMonitoringDisplay.Text = "Contrôle"
            Assert.Equal("Contrôle", frm.mnuMonitoringDisplay.Text)
        Finally
            frm.frmMonitoringDisplay.Close()
            CloseForm(frm)
        End Try
    End Sub

    ''' <summary>The full-screen title is compared without case (Option Compare Text).</summary>
    <Theory>
    <InlineData("str108281", "str56877", FormBorderStyle.None)>
    <InlineData("Secondaire", "str108292", FormBorderStyle.Sizable)>
    Public Sub SecondaryDisplayTitleSetsItsModeAndMenuCaption(ByVal strTitle As String, ByVal strCaption As String, ByVal intBorder As FormBorderStyle)
        Using frm As New frmMain()
            frm.frmSecondaryDisplay.Text = strTitle
            Assert.Equal(strCaption, frm.mnuSecondaryDisplay.Text)
            Assert.Equal(intBorder, frm.frmSecondaryDisplay.FormBorderStyle)
        End Using
    End Sub

    <Fact>
    Public Sub DroppedFileIsCopiedButRefusedWhenItsTypeIsNotListed()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "synonor-drop.png")
        Using bmp As New Bitmap(4, 4)
            bmp.Save(strFile)
        End Using
        Dim frm As frmMain = StartMainForm()
        Try
            Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {strFile}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
            GetType(Control).GetMethod("OnDragEnter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {e})
            Assert.Equal(DragDropEffects.Copy, e.Effect)
            GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {e})
            ' The supported types are a hidden key ("str108321"), so no file type is in the list.
            Assert.Empty(CType(GetField(frm, "globLstSlides"), List(Of String())))
        Finally
            CloseForm(frm)
            IO.File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub LightShowsReadyAfterTheStartAndOffAtTheClose()
        Dim frm As frmMain = StartMainForm()
        Try
            Assert.Equal(frmMain.Color_Stopped, GetField(frm, "globStrCurrentColour"))
        Finally
            CloseForm(frm)
        End Try
        Assert.Equal(frmMain.Color_ShuttingDown, GetField(frm, "globStrCurrentColour"))
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettingsAndStopsThePreviewPromptly()
        Dim frm As frmMain = StartMainForm()
        Dim strChannel As String = "ch" & Date.Now.Ticks
        frm.txtChannel.Text = strChannel
        frm.btnStart.PerformClick()
        frm.btnStartPreview.PerformClick()
        Pump(3000)
        Dim lstEncoders As List(Of Process) = CType(GetField(frm, "globLstEncodeProcess"), List(Of Process)).ToList()
        Assert.Contains(lstEncoders, Function(p) Not p.HasExited)
        Assert.True(CloseForm(frm) < 10)
        Pump(500)
        Assert.All(lstEncoders, Sub(p) Assert.True(p.HasExited))
        Assert.Contains(strChannel, SynoNor.My.MySettings.Default.LastInterface)
    End Sub
End Class
