Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder008
        Public Shared Function gds(ByVal frm As SynoNor.frmMain) As Control
            Return frm.pnlVUMeter
        End Function
    End Class
End Namespace
