Namespace Global.App.Instances
    Friend NotInheritable Class ei
        Public Shared Function fex() As Cursor
            Return Cursors.Default
        End Function
    End Class
End Namespace
