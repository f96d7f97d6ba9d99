Namespace Global.App.Instances
    Friend NotInheritable Class Singleton230
        Public Shared Sub nvr(ByVal colItems As ComboBox.ObjectCollection)
            colItems.Clear()
        End Sub
    End Class
End Namespace
