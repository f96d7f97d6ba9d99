Namespace Global.App.Instances
    Friend NotInheritable Class gi
        Public Shared Function fiv(ByVal objFilter As AForge.Video.DirectShow.FilterInfo) As String
            Return objFilter.Name
        End Function
    End Class
End Namespace
