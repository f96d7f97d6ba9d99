Namespace Global.App.Instances
    Friend NotInheritable Class oe
        Public Shared Function fyq(ByVal miX As ToolStripMenuItem) As Boolean
            Return miX.Checked
        End Function
    End Class
End Namespace
