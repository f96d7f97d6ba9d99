Namespace Global.App.Instances
    ''' <summary>
    ''' The form's product name.
    ''' </summary>
    Friend NotInheritable Class SingletonHolder424
        Public Shared Function GetValue(ByVal f As Form) As String
            Return f.ProductName
        End Function
    End Class
End Namespace
