Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4263
        <Runtime.InteropServices.DllImport("user32.dll", CharSet:=Runtime.InteropServices.CharSet.Unicode)>
        Private Shared Function FindWindowEx(ByVal hWndParent As IntPtr, ByVal hWndAfter As IntPtr, ByVal strClass As String, ByVal strTitle As String) As IntPtr
        End Function

        ''' <summary>The handles of the child windows of hWndParent whose class is strClass.</summary>
        Public Shared Function mtt(ByVal hWndParent As IntPtr, ByVal strClass As String) As List(Of Integer)
            Dim lstHandles As New List(Of Integer)
            Dim hWnd As IntPtr = FindWindowEx(hWndParent, IntPtr.Zero, strClass, Nothing)
            Do While hWnd <> IntPtr.Zero
                lstHandles.Add(hWnd.ToInt32())
                hWnd = FindWindowEx(hWndParent, hWnd, strClass, Nothing)
            Loop
            Return lstHandles
        End Function
    End Class
End Namespace
