Namespace Global.App.Instances
    Friend NotInheritable Class bpm
        Public Shared Function kcz(ByVal strId As String) As String
            Return Trim(strId)
        End Function
    End Class
End Namespace
