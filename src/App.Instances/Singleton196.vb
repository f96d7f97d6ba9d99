Namespace Global.App.Instances
    Friend NotInheritable Class Singleton196
        ''' <summary>1 for True, 0 for False, as text.</summary>
        Public Shared Function nrr(ByVal boolX As Boolean) As String
            Return If(boolX, "1", "0")
        End Function
        Public Shared Function Format(ByVal boolX As Boolean) As String
            Return nrr(boolX)
        End Function
    End Class
End Namespace
