' Shared meter state for left and right channels, set at startup from one range of
' IntConstants.dqv entries and reassigned by Reset from another range, so any caller sees the same
' values.
Imports App.Instances

Public Class VUMeter
    Public Shared LeftMax As Integer = IntConstants.dqv(96),
        LeftLast As Integer = IntConstants.dqv(100),
        Count As Integer = IntConstants.dqv(104),
        RightMax As Integer = IntConstants.dqv(108),
        RightLast As Integer = IntConstants.dqv(112),
        RightCount As Integer = IntConstants.dqv(116)

    ''' <summary>
    ''' Reset reads dqv indices 72 to 92, not the 96 to 116 used at startup, so the values after a
    ''' reset need not match the initial ones.
    ''' </summary>
    Public Shared Sub Reset()
        LeftMax = IntConstants.dqv(72)
        LeftLast = IntConstants.dqv(76)
        Count = IntConstants.dqv(80)
        RightMax = IntConstants.dqv(84)
        RightLast = IntConstants.dqv(88)
        RightCount = IntConstants.dqv(92)
    End Sub
End Class
