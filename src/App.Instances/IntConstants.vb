Namespace Global.App.Instances
    ''' <summary>
    ''' The program's numbers, each call site under its own number.
    ''' </summary>
    Friend NotInheritable Class IntConstants
        Private Shared ReadOnly dicValues As New Dictionary(Of Integer, Double) From {
            {0, 0},
            {43288, 0},
            {43292, 0},
            {43300, 0},
            {43320, 0},
            {43324, 0},
            {43328, 1},
            {43344, 31},
            {43352, 1},
            {43356, 2048},
            {43360, 1},
            {43364, 3},
            {43368, 0},
            {43372, 3},
            {43376, 0},
            {43380, 3},
            {43384, 1000},
            {43392, 2000},
            {43400, 3000},
            {43408, 4000},
            {43416, 1},
            {43432, 124},
            {43444, 0},
            {43448, 0},
            {43464, 124},
            {43488, 124},
            {43500, 0},
            {43504, 0},
            {43516, 124},
            {43528, 0},
            {43532, 1},
            {43536, 0},
            {43540, 1},
            {43544, 0},
            {43552, 1},
            {43556, 1},
            {43560, 1},
            {43564, 1},
            {43572, 1},
            {43580, 1},
            {43584, 1},
            {43588, 1},
            {43596, 0},
            {43600, 0},
            {43604, 0},
            {43608, 1},
            {43612, 2},
            {43616, 0},
            {43620, 1},
            {43624, 2},
            {43628, 0},
            {43632, 1},
            {43636, 2},
            {43640, 1000},
            {43648, 0},
            {43652, 2000},
            {43660, 1},
            {43664, 3000},
            {43672, 2},
            {43676, 4000},
            {43684, 3},
            {43688, 0},
            {43696, 23},
            {43700, 0},
            {43708, 23},
            {43712, 1},
            {43736, 59},
            {43740, 3},
            {43752, 59},
            {43756, 3},
            {43780, 59},
            {43784, 0},
            {43804, 59},
            {43808, 1},
            {43836, 59},
            {43840, 2},
            {43868, 59},
            {43872, 0},
            {43892, 59},
            {43896, 1},
            {43904, 1},
            {43912, 0},
            {43920, 1},
            {43932, 2048},
            {43940, 1},
            {43952, 1}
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
