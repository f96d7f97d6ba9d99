Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder358
        Public Shared Function ipx(ByVal miX As ToolStripMenuItem) As Boolean
            Return miX.Enabled
        End Function
    End Class
End Namespace
