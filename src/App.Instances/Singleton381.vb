Namespace Global.App.Instances
    Friend NotInheritable Class Singleton381
        Public Shared Function fnb(ByVal ptrX As IntPtr) As Long
            Return ptrX.ToInt64()
        End Function
    End Class
End Namespace
