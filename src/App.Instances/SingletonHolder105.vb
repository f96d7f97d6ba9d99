Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder105
        Public Shared Sub hap(ByVal ctlX As Control, ByVal curX As Cursor)
            ctlX.Cursor = curX
        End Sub
    End Class
End Namespace
