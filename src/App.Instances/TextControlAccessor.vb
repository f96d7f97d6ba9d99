Namespace Global.App.Instances
    ''' <summary>
    ''' The recording folder box.
    ''' </summary>
    Friend NotInheritable Class TextControlAccessor
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As Control
            Return f.txtDirectory0
        End Function
    End Class
End Namespace
