Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder212
        Public Shared Function hzx(ByVal strText As String) As Integer
            Return strText.Length
        End Function
        Public Shared Function hzy(ByVal strText As String) As Integer
            Return hzx(strText)
        End Function
    End Class
End Namespace
