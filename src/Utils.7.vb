Partial Public Class Utils
    Public Shared ReadOnly cCOLORAppMainStandard As Color = Color.FromArgb(96, 92, 107)
    Public Shared ReadOnly cPathPlayerAssets As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PlayerAssets")
    Public Const cFileClipboardPaused As String = "ClipboardPaused.png"

    Public Shared Function funcPathCombine(ByVal strBaseDirectory As String, ByVal strFileOrAnotherDirectory As String, Optional ByVal strAndAnother1 As String = "", Optional ByVal strAndAnother2 As String = "", Optional ByVal strAndAnother3 As String = "", Optional ByVal strAndAnother4 As String = "", Optional ByVal strAndAnother5 As String = "") As String
        Return IO.Path.Combine(strBaseDirectory, strFileOrAnotherDirectory, strAndAnother1, strAndAnother2, strAndAnother3, strAndAnother4, strAndAnother5)
    End Function
End Class
