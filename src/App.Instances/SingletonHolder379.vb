Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder379
        Public Shared Sub jnh(ByVal ctlX As Control, ByVal strText As String)
            ctlX.Text = strText
        End Sub

        Public Shared Sub SetCaption(ByVal ctlX As Control, ByVal strText As String)
            jnh(ctlX, strText)
        End Sub
    End Class
End Namespace
