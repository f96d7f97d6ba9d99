Namespace Global.App.Instances
    Friend NotInheritable Class fz
        Public Shared Function fid(ByVal stX As StackTrace) As String
            Return stX.ToString()
        End Function
    End Class
End Namespace
