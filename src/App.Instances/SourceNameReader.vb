Namespace Global.App.Instances
    Friend NotInheritable Class SourceNameReader
        Public Shared Function ndl(ByVal strFnP As String) As String
            Return IO.Path.GetFileNameWithoutExtension(strFnP)
        End Function

        Public Shared Function GetName(ByVal strFnP As String) As String
            Return ndl(strFnP)
        End Function
    End Class
End Namespace
