Namespace Global.App.Instances
    Friend NotInheritable Class jc
        Public Shared Function fod(ByVal miX As ToolStripMenuItem) As Boolean
            Return miX.Available
        End Function
    End Class
End Namespace
