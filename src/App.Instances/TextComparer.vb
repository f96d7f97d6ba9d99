Namespace Global.App.Instances
    Friend NotInheritable Class TextComparer
        Public Shared Function AreEqual(ByVal objLeft As Object, ByVal objRight As Object, ByVal blnTextCompare As Boolean) As Boolean
            Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectEqual(objLeft, objRight, blnTextCompare)
        End Function
    End Class
End Namespace
