Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder374
        Public Shared Sub jmd(ByVal ex As Exception, ByVal strInfo As String)
            SynoNor.Utils.subLogErr(ex, strInfo)
        End Sub

        Public Shared Sub HandleError(ByVal ex As Exception, ByVal strInfo As String)
            jmd(ex, strInfo)
        End Sub

        Public Shared Sub Invoke(ByVal ex As Exception, ByVal strInfo As String)
            jmd(ex, strInfo)
        End Sub

        Public Shared Sub LogError(ByVal ex As Exception, ByVal strInfo As String)
            jmd(ex, strInfo)
        End Sub
    End Class
End Namespace
