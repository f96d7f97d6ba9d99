Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder202
        Public Shared Function hxm(ByVal strPath As String) As Decimal
            Return SynoNor.Utils.funcGetNetworkShareFreeDiskSpaceBytes(strPath)
        End Function
    End Class
End Namespace
