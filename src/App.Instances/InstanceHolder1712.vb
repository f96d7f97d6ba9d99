Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1712
        Public Shared Sub juj(ByVal frm As SynoNor.frmMain, ByVal strColour As String, ByVal boolAlways As Boolean)
            frm.subShineLight(strColour, boolAlways)
        End Sub
    End Class
End Namespace
