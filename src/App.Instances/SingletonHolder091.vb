Namespace Global.App.Instances
    ''' <summary>
    ''' The header label of the main form.
    ''' </summary>
    Friend NotInheritable Class SingletonHolder091
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As Control
            Return f.lblHeader
        End Function
    End Class
End Namespace
