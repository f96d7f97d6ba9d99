Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder180
        Public Shared Function hsm() As Cursor
            Return Cursors.Default
        End Function
    End Class
End Namespace
