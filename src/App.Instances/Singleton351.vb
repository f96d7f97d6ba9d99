Namespace Global.App.Instances
    Friend NotInheritable Class Singleton351
        ''' <summary>Moves a file, making the target folder when it is missing.</summary>
        Public Shared Sub fgd(ByVal strFrom As String, ByVal strTo As String)
            FileIO.FileSystem.MoveFile(strFrom, strTo)
        End Sub
        Public Shared Sub MoveFile(ByVal strFrom As String, ByVal strTo As String)
            fgd(strFrom, strTo)
        End Sub
    End Class
End Namespace
