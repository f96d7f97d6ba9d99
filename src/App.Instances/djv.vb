Namespace Global.App.Instances
    Friend NotInheritable Class djv
        Public Shared Function nsz(ByVal tsX As TimeSpan) As Double
            Return tsX.TotalSeconds
        End Function
    End Class
End Namespace
