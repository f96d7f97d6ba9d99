Namespace Global.App.Instances
    Friend NotInheritable Class vf
        Public Shared Function gmv(ByVal strText As String, ByVal strStyle As String) As String
            Return Format(strText, strStyle)
        End Function
    End Class
End Namespace
