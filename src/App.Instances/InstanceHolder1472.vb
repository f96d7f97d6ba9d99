Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1472
        Public Shared Sub SetDate(ByVal srX As SelectionRange, ByVal dtX As Date)
            srX.Start = dtX
        End Sub
    End Class
End Namespace
