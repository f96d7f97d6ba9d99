Namespace Global.App.Instances
    ''' <summary>
    ''' The use-system-proxy check box.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder3962
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As CheckBox
            Return f.chkUseSystemProxy
        End Function
    End Class
End Namespace
