Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder225
        Public Shared Sub ida(ByVal strText As String)
            SynoNor.Utils.subLog(strText)
        End Sub

        Public Shared Sub Report(ByVal strText As String)
            ida(strText)
        End Sub

        Public Shared Sub WriteLog(ByVal strText As String)
            ida(strText)
        End Sub
    End Class
End Namespace
