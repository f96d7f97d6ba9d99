Namespace Global.App.Instances
    Friend NotInheritable Class Singleton403
        Public Shared Function ResolvePath(ByVal objComputer As Microsoft.VisualBasic.Devices.Computer) As Microsoft.VisualBasic.MyServices.FileSystemProxy
            Return objComputer.FileSystem
        End Function

        Public Shared Function fsg(ByVal objComputer As Microsoft.VisualBasic.Devices.Computer) As Microsoft.VisualBasic.MyServices.FileSystemProxy
            Return ResolvePath(objComputer)
        End Function
    End Class
End Namespace
