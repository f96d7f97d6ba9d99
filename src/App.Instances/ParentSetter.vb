Namespace Global.App.Instances
    Friend NotInheritable Class ParentSetter
        Public Shared Sub Apply(ByVal ctlX As Control, ByVal ctlParent As Control)
            ctlX.Parent = ctlParent
        End Sub
    End Class
End Namespace
