Namespace Global.App.Instances
    ''' <summary>
    ''' The program's numbers, each call site under its own number.
    ''' </summary>
    Friend NotInheritable Class IntConstants
        Private Shared ReadOnly dicValues As New Dictionary(Of Integer, Double) From {
            {0, 0},
            {72, 0},
            {76, 0},
            {80, 0},
            {84, 0},
            {88, 0},
            {92, 0},
            {96, 0},
            {100, 0},
            {104, 0},
            {108, 0},
            {112, 0},
            {116, 0},
            {28880, 0},
            {28884, 0},
            {28888, 0},
            {28892, 0},
            {28896, 0},
            {28900, 16},
            {28904, 0},
            {34960, 100},
            {34968, 65536},
            {34972, 65536},
            {34976, 1048576},
            {34980, 1048576},
            {35020, 60000},
            {35024, 60000},
            {35092, 100},
            {35140, 10},
            {35164, 2},
            {35200, 1},
            {35240, 0},
            {35252, 1},
            {35256, 0},
            {35260, 1},
            {35264, 1},
            {35268, 1},
            {35272, 1},
            {35276, 1},
            {35280, 0},
            {35284, 1},
            {35288, 0},
            {35292, 0},
            {35296, 1},
            {35304, 1},
            {35316, 0},
            {35320, 64},
            {35324, 0},
            {35328, 0},
            {35332, 48},
            {35336, 0},
            {35340, 1},
            {35344, 1},
            {35352, 0},
            {35356, 16},
            {35360, 0},
            {35364, 0},
            {35368, 64},
            {35372, 0},
            {35376, 0},
            {35380, 16},
            {35384, 0},
            {35388, 1},
            {35392, 1},
            {35396, 1},
            {38612, 0},
            {38616, 0},
            {38620, 0},
            {38624, 1},
            {38656, 7},
            {38664, 0},
            {38668, 1},
            {38736, 124},
            {38776, 7},
            {38852, 0},
            {38856, 0},
            {38860, 0},
            {38864, 1},
            {38868, 0},
            {38872, 0},
            {38876, 1},
            {38880, 1},
            {38884, 1},
            {38888, 1},
            {38892, 0},
            {38896, 0},
            {38900, 1}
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
