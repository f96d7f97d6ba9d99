Public Class clsKeyboardAndMouseHook
End Class
