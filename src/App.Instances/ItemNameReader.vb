Namespace Global.App.Instances
    Friend NotInheritable Class ItemNameReader
        Public Shared Function GetName(ByVal objItem As Object) As Object
            Return objItem.Text
        End Function
    End Class
End Namespace
