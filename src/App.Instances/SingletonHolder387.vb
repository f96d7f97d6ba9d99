Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder387
        Public Shared Function jpd(ByVal cbX As ComboBox, ByVal intIndex As Integer) As Object
            Return cbX.Items(intIndex)
        End Function
    End Class
End Namespace
