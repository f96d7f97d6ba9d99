Namespace Global.App.Instances
    Friend NotInheritable Class ButtonCaptionReader
        Public Shared Function GetCaption(ByVal ctlX As Control) As String
            Return ctlX.Text
        End Function
    End Class
End Namespace
