Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class Lang

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SynoNor.Lang", GetType(Lang).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property Lang0222() As String
            Get
                Return ResourceManager.GetString("Lang0222")
            End Get
        End Property

        Friend Shared ReadOnly Property Lang0494() As String
            Get
                Return ResourceManager.GetString("Lang0494")
            End Get
        End Property

        Friend Shared ReadOnly Property Lang0495() As String
            Get
                Return ResourceManager.GetString("Lang0495")
            End Get
        End Property
    End Class
End Namespace
