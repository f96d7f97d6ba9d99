Namespace Global.App.Instances
    ''' <summary>
    ''' Sets a check box.
    ''' </summary>
    Friend NotInheritable Class FlagAssigner
        Public Shared Sub SetValue(ByVal chk As CheckBox, ByVal blnValue As Boolean)
            chk.Checked = blnValue
        End Sub
    End Class
End Namespace
