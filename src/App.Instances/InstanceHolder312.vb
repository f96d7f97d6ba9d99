Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder312
        Public Shared Function ikm(ByVal objFilter As AForge.Video.DirectShow.FilterInfo) As String
            Return objFilter.MonikerString
        End Function
    End Class
End Namespace
