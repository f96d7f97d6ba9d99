Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder260
        Public Shared Sub iei(ByVal lstX As List(Of String), ByVal intIndex As Integer, ByVal strValue As String)
            lstX(intIndex) = strValue
        End Sub
    End Class
End Namespace
