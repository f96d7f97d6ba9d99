Namespace Global.App.Instances
    Friend NotInheritable Class ValueSetter
        Public Shared Sub Apply(ByVal ctlX As Control, ByVal intHeight As Integer)
            ctlX.Height = intHeight
        End Sub
    End Class
End Namespace
