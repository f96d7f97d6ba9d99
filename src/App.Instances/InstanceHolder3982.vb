Namespace Global.App.Instances
    ''' <summary>
    ''' The use-proxy check box.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder3982
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As CheckBox
            Return f.chkUseProxy
        End Function
    End Class
End Namespace
