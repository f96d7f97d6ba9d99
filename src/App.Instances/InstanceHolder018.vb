Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder018
        Public Shared Function hbr(ByVal dblX As Double) As Long
            Return CLng(dblX)
        End Function
    End Class
End Namespace
