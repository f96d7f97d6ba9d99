Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder361
        Public Shared Function jjd(ByVal cbX As ComboBox) As Object
            Return cbX.SelectedItem
        End Function
    End Class
End Namespace
