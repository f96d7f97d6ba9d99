Namespace Global.App.Instances
    ''' <summary>
    ''' Repaints the form once its controls are prepared.
    ''' </summary>
    Friend NotInheritable Class FormInvoker
        Public Shared Sub Invoke(ByVal f As Form)
            f.Refresh()
        End Sub
    End Class
End Namespace
