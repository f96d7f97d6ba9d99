Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder440
        ''' <summary>Enables or disables a control or timer.</summary>
        Public Shared Sub kbp(ByVal objX As Object, ByVal boolEnabled As Boolean)
            objX.Enabled = boolEnabled
        End Sub

        Public Shared Sub SetValue(ByVal objX As Object, ByVal boolEnabled As Boolean)
            kbp(objX, boolEnabled)
        End Sub
    End Class
End Namespace
