' Stand-in for Microsoft.Web.WebView2 (WinForms control and Core): the browser core needs Edge's
' WebView2 runtime, which this machine cannot have.
Namespace Microsoft.Web.WebView2.WinForms
    Public Class WebView2
        Inherits Control
    End Class
End Namespace
