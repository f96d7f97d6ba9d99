Namespace Global.App.Instances
    ''' <summary>
    ''' Sets a control's text.
    ''' </summary>
    Friend NotInheritable Class Singleton075
        Public Shared Sub SetValue(ByVal ctl As Control, ByVal objValue As Object)
            ctl.Text = CStr(objValue)
        End Sub
    End Class
End Namespace
