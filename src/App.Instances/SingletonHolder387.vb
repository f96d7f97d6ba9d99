Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder387
        Public Shared Function jpd(ByVal colItems As ComboBox.ObjectCollection, ByVal intIndex As Integer) As Object
            Return colItems(intIndex)
        End Function
    End Class
End Namespace
