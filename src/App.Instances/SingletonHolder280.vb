Namespace Global.App.Instances
    ''' <summary>
    ''' The owner label of the main form.
    ''' </summary>
    Friend NotInheritable Class SingletonHolder280
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As Control
            Return f.lblOwner
        End Function
    End Class
End Namespace
