Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0912
        Public Shared Function Convert(ByVal decX As Decimal) As Long
            Return CLng(decX)
        End Function
    End Class
End Namespace
