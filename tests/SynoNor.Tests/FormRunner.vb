Imports SynoNor

' The forms of the tests share Mono's one X11 connection: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the main form as My.MyApplication does and pumps its messages; dialogs the program opens
''' (message boxes, a second window) are answered with their default button so a run goes on unattended.
''' </summary>
Friend Module FormRunner

    ''' <summary>
    ''' The answer the closer of StartMainForm gives each dialog the program opens; None closes it unanswered.
    ''' A test that answers its dialogs sets it, so that no timer of its own races the closer.
    ''' </summary>
    Friend DialogAnswer As DialogResult = DialogResult.None
    ''' <summary>Each dialog a closer has answered or closed.</summary>
    Friend ReadOnly Dialogs As New List(Of Form)

    Friend Sub Pump(ByVal intMilliseconds As Integer)
        Dim dtEnd As Date = Date.Now.AddMilliseconds(intMilliseconds)
        Do While Date.Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>A user's click, also on a control of a tab page not shown.</summary>
    Friend Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>Calls a method no event of the test reaches.</summary>
    Friend Function CallPrivate(ByVal objX As Object, ByVal strName As String, ParamArray aArgs As Object()) As Object
        Return objX.GetType().GetMethod(strName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(objX, aArgs)
    End Function

    ''' <summary>Starts the main form; unless blnSavedSettings, from the default settings, not from what an earlier start saved.</summary>
    Friend Function StartMainForm(Optional ByVal blnSavedSettings As Boolean = False) As frmMain
        If Not blnSavedSettings Then
            IO.File.Delete(IO.Path.Combine(Application.StartupPath, "str111782"))
            SynoNor.My.MySettings.Default.LastInterface = ""
            SynoNor.My.MySettings.Default.Save()
        End If
        Dim tmrDialogs As New Timer With {.Interval = 300}
        AddHandler tmrDialogs.Tick, Sub()
                                        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If Not frm.Modal OrElse Dialogs.Contains(frm) Then Continue For
                                            Dialogs.Add(frm)
                                            If DialogAnswer = DialogResult.None Then frm.Close() Else frm.DialogResult = DialogAnswer
                                        Next
                                    End Sub
        tmrDialogs.Start()
        Dim frmX As New frmMain()
        AddHandler frmX.FormClosed, Sub() tmrDialogs.Dispose()
        frmX.Show()
        Pump(8000)
        Return frmX
    End Function
End Module
