Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder257
        Public Shared Function iko(ByVal colItems As ComboBox.ObjectCollection) As Integer
            Return colItems.Count
        End Function
    End Class
End Namespace
