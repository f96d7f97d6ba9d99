Namespace Global.App.Instances
    Friend NotInheritable Class FileTimeConverter
        Public Shared Function kgd(ByVal dtX As DateTime) As Long
            Return dtX.ToFileTime()
        End Function

        Public Shared Function Convert(ByVal dtX As DateTime) As Long
            Return kgd(dtX)
        End Function
    End Class
End Namespace
