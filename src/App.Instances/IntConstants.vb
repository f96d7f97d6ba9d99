Namespace Global.App.Instances
    ''' <summary>
    ''' The program's numbers, each call site under its own number.
    ''' </summary>
    Friend NotInheritable Class IntConstants
        Private Shared ReadOnly dicValues As New Dictionary(Of Integer, Double) From {
            {0, 0}
        }

        Public Shared Function dqv(ByVal intId As Integer) As Integer
            Return CInt(dicValues(intId))
        End Function

        Public Shared Function dqy(ByVal intId As Integer) As Long
            Return CLng(dicValues(intId))
        End Function

        Public Shared Function GetValue(ByVal intId As Integer) As Integer
            Return dqv(intId)
        End Function

        Public Shared Function GetInt(ByVal intId As Integer) As Integer
            Return dqv(intId)
        End Function

        Public Shared Function GetLong(ByVal intId As Integer) As Long
            Return dqy(intId)
        End Function

        Public Shared Function GetDouble(ByVal intId As Integer) As Double
            Return dicValues(intId)
        End Function
    End Class
End Namespace
