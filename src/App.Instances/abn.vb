Namespace Global.App.Instances
    Friend NotInheritable Class abn
        Public Shared Function gzp(ByVal guidCategory As Guid) As AForge.Video.DirectShow.FilterInfoCollection
            Return New AForge.Video.DirectShow.FilterInfoCollection(guidCategory)
        End Function
    End Class
End Namespace
