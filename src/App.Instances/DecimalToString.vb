Namespace Global.App.Instances
    Friend NotInheritable Class DecimalToString
        Public Shared Function kjf(ByVal decX As Decimal) As String
            Return decX.ToString()
        End Function
    End Class
End Namespace
