Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder381
        Public Shared Function isr(ByVal frm As SynoNor.frmMain) As Control
            Return frm.lbl_Record_Status
        End Function
    End Class
End Namespace
