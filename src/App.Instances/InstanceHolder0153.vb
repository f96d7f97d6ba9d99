Namespace Global.App.Instances
    ''' <summary>
    ''' The program's version.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder0153
        Public Shared Function GetValue() As String
            Return Application.ProductVersion
        End Function
    End Class
End Namespace
