Imports System.ComponentModel

''' <summary>
''' What a background refresh of the live-broadcast registration works with: the form, and in Tag
''' the server address.
''' </summary>
Public Class PendingState
    Public Form As frmMain
    Public Tag As Object

    ''' <summary>A new state carries on the form and the address of stPrevious, when there is one.</summary>
    Public Sub New(ByVal stPrevious As PendingState)
        If stPrevious IsNot Nothing Then
            Form = stPrevious.Form
            Tag = stPrevious.Tag
        End If
    End Sub

    Public Sub DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        e.Result = frmMain.qaVR_Register(Form, CStr(Tag))
    End Sub
End Class
