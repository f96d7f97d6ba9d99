Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3032
        Public Shared Function GetStart(ByVal srX As SelectionRange) As Date
            Return srX.Start
        End Function
    End Class
End Namespace
