Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder052
        Public Shared Function hfw(ByVal strText As String, ByVal objValue As Object, ByVal objTag As Object, ByVal objTag2 As Object) As SynoNor.ComboboxItem
            Return New SynoNor.ComboboxItem(strText, objValue, objTag, objTag2)
        End Function

        Public Shared Function CreateItem(ByVal strText As String, ByVal objValue As Object, ByVal objTag As Object, ByVal objTag2 As Object) As SynoNor.ComboboxItem
            Return hfw(strText, objValue, objTag, objTag2)
        End Function
    End Class
End Namespace
