' Stand-in for Microsoft.Web.WebView2 (WinForms control and Core): the browser core needs Edge's WebView2 runtime,
' which this machine cannot have. The control loads a page over HTTP (cookies kept, redirects followed), shows its
' text and runs no script. A page line holding chrome.webview.postMessage(JSON) posts that JSON as a web message.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading.Tasks
Imports Microsoft.Web.WebView2.Core

Namespace Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits Control

        Private ReadOnly txtPage As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        Private uriSource As Uri

        Public Event NavigationStarting As EventHandler(Of CoreWebView2NavigationStartingEventArgs)
        Public Event NavigationCompleted As EventHandler(Of CoreWebView2NavigationCompletedEventArgs)
        Public Event CoreWebView2InitializationCompleted As EventHandler(Of CoreWebView2InitializationCompletedEventArgs)
        Public Event WebMessageReceived As EventHandler(Of CoreWebView2WebMessageReceivedEventArgs)

        Public Sub New()
            Controls.Add(txtPage)
        End Sub

        ''' <summary>Nothing until EnsureCoreWebView2Async or the first navigation.</summary>
        Public ReadOnly Property CoreWebView2 As CoreWebView2

        ''' <summary>Setting it navigates at once; after redirects it holds the address that answered.</summary>
        Public Property Source As Uri
            Get
                Return uriSource
            End Get
            Set(value As Uri)
                Navigate(value)
            End Set
        End Property

        Public Function EnsureCoreWebView2Async(Optional environment As CoreWebView2Environment = Nothing) As Task
            If _CoreWebView2 Is Nothing Then
                _CoreWebView2 = New CoreWebView2()
                RaiseEvent CoreWebView2InitializationCompleted(Me, New CoreWebView2InitializationCompletedEventArgs())
            End If
            Return Task.CompletedTask
        End Function

        ''' <summary>No script engine: the result is JSON null, as from a page with script turned off.</summary>
        Public Function ExecuteScriptAsync(script As String) As Task(Of String)
            Return Task.FromResult("null")
        End Function

        Private Sub Navigate(uriTarget As Uri)
            EnsureCoreWebView2Async()
            uriSource = uriTarget
            RaiseEvent NavigationStarting(Me, New CoreWebView2NavigationStartingEventArgs())
            Dim strPage As String
            Try
                Dim reqPage As WebRequest = WebRequest.Create(uriTarget)
                If TypeOf reqPage Is HttpWebRequest Then CType(reqPage, HttpWebRequest).CookieContainer = _CoreWebView2.CookieManager.Cookies
                Using respPage As WebResponse = reqPage.GetResponse()
                    uriSource = respPage.ResponseUri
                    strPage = ReadPage(respPage)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                strPage = ReadPage(ex.Response)
                ex.Response.Close()
            Catch ex As Exception
                strPage = ex.Message
            End Try
            Dim strText As String = Regex.Replace(Regex.Replace(strPage, "(?is)<(script|style)\b.*?</\1>", ""), "<[^>]*>", vbLf)
            txtPage.Text = WebUtility.HtmlDecode(Regex.Replace(strText, "\s*\n\s*", vbCrLf)).Trim()
            For Each m As Match In Regex.Matches(strPage, "chrome\.webview\.postMessage\((.*)\)")
                RaiseEvent WebMessageReceived(Me, New CoreWebView2WebMessageReceivedEventArgs(m.Groups(1).Value.Trim()))
            Next
            RaiseEvent NavigationCompleted(Me, New CoreWebView2NavigationCompletedEventArgs())
        End Sub

        Private Shared Function ReadPage(respPage As WebResponse) As String
            Using srPage As New StreamReader(respPage.GetResponseStream())
                Return srPage.ReadToEnd()
            End Using
        End Function

    End Class

End Namespace

Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2
        Private intScripts As Integer
        Public ReadOnly Property CookieManager As New CoreWebView2CookieManager
        Public ReadOnly Property Settings As New CoreWebView2Settings

        ''' <summary>Nothing runs it (no script engine); the answer is the script's id.</summary>
        Public Function AddScriptToExecuteOnDocumentCreatedAsync(javaScript As String) As Task(Of String)
            intScripts += 1
            Return Task.FromResult(CStr(intScripts))
        End Function
    End Class

    Public Class CoreWebView2CookieManager
        Friend Property Cookies As New CookieContainer

        Public Sub DeleteAllCookies()
            Cookies = New CookieContainer
        End Sub
    End Class

    Public Class CoreWebView2Settings
        Public Property AreDevToolsEnabled As Boolean = True
    End Class

    Public Class CoreWebView2Environment
        Public Shared Function CreateAsync(Optional browserExecutableFolder As String = Nothing, Optional userDataFolder As String = Nothing, Optional options As Object = Nothing) As Task(Of CoreWebView2Environment)
            Return Task.FromResult(New CoreWebView2Environment())
        End Function
    End Class

    Public Class CoreWebView2NavigationStartingEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2WebMessageReceivedEventArgs
        Inherits EventArgs
        Public ReadOnly Property WebMessageAsJson As String

        Friend Sub New(strJson As String)
            WebMessageAsJson = strJson
        End Sub
    End Class

End Namespace
