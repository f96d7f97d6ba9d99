Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0392
        ''' <summary>True when the two texts differ.</summary>
        Public Shared Function jfb(ByVal strA As String, ByVal strB As String, ByVal boolIgnoreCase As Boolean) As Boolean
            Return String.Compare(strA, strB, boolIgnoreCase) <> 0
        End Function
    End Class
End Namespace
