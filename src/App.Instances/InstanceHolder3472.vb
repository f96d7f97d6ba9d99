Namespace Global.App.Instances
    ''' <summary>
    ''' Makes sure a folder exists.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder3472
        Public Shared Sub Invoke(ByVal strFolder As String)
            IO.Directory.CreateDirectory(strFolder)
        End Sub
    End Class
End Namespace
