Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2803
        Public Shared Function mcu() As Cursor
            Return Cursors.AppStarting
        End Function
    End Class
End Namespace
