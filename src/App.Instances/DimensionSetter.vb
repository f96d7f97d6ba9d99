Namespace Global.App.Instances
    Friend NotInheritable Class DimensionSetter
        Public Shared Sub Apply(ByVal ctlX As Control, ByVal intWidth As Integer)
            ctlX.Width = intWidth
        End Sub
    End Class
End Namespace
