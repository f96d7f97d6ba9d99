Namespace Global.App.Instances
    ''' <summary>
    ''' Ends the program after a failed start.
    ''' </summary>
    Friend NotInheritable Class ApplicationExiter
        Public Shared Sub Run()
            Application.Exit()
        End Sub
    End Class
End Namespace
