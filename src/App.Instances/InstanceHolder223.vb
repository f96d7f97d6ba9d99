Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder223
        Public Shared Function iaa(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_UseVideoFile
        End Function
    End Class
End Namespace
