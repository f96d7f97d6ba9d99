Namespace Global.App.Instances
    Friend NotInheritable Class abe
        Public Shared Function gyx() As Cursor
            Return Cursors.WaitCursor
        End Function
    End Class
End Namespace
