Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder306
        Public Shared Sub iju(ByVal strURL As String)
            SynoNor.Utils.subDoSynchronousURLRequest(strURL)
        End Sub
    End Class
End Namespace
