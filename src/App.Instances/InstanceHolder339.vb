Namespace Global.App.Instances
    ''' <summary>
    ''' The version label of the main form.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder339
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As Control
            Return f.lblVersion
        End Function
    End Class
End Namespace
