Namespace Global.App.Instances
    ''' <summary>
    ''' The name of the signed-in Windows user.
    ''' </summary>
    Friend NotInheritable Class SingletonHolder228
        Public Shared Function GetValue(ByVal f As Form) As String
            Return SystemInformation.UserName
        End Function
    End Class
End Namespace
