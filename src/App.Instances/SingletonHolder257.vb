Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder257
        Public Shared Function iko(ByVal cbX As ComboBox) As Integer
            Return cbX.Items.Count
        End Function
    End Class
End Namespace
