Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder184
        Public Shared Function htk(ByVal ex As Exception) As String
            Return ex.Message
        End Function

        Public Shared Function GetMessage(ByVal ex As Exception) As String
            Return htk(ex)
        End Function

        Public Shared Function GetValue(ByVal ex As Exception) As String
            Return htk(ex)
        End Function
    End Class
End Namespace
