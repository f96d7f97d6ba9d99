Namespace Global.App.Instances
    Friend NotInheritable Class ItemTextReader
        Public Shared Function GetText(ByVal objItem As Object) As Object
            Return objItem.Value
        End Function
    End Class
End Namespace
