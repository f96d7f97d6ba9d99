Namespace Global.App.Instances
    Friend NotInheritable Class cky
        Public Shared Function lum(ByVal strFnP As String) As String
            Return IO.Path.GetFileName(strFnP)
        End Function
    End Class
End Namespace
