Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder342
        ''' <summary>The encoder's own settings folder.</summary>
        Public Shared Function inz() As String
            Return SynoNor.Prop.OBSSettingsPath
        End Function
    End Class
End Namespace
