Namespace Global.App.Instances
    ''' <summary>
    ''' Sets the form's caption.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder030
        Public Shared Sub SetValue(ByVal f As Form, ByVal strText As String)
            f.Text = strText
        End Sub
    End Class
End Namespace
