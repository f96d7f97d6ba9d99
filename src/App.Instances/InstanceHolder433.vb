Namespace Global.App.Instances
    ''' <summary>
    ''' The section status label, shown once signed in.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder433
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As Control
            Return f.lblSectionStatus
        End Function
    End Class
End Namespace
