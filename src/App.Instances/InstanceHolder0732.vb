Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0732
        Public Shared Sub jjb(ByVal colItems As ComboBox.ObjectCollection, ByVal intIndex As Integer, ByVal objItem As Object)
            colItems.Insert(intIndex, objItem)
        End Sub
    End Class
End Namespace
