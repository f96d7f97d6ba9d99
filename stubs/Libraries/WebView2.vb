' Stand-in for Microsoft.Web.WebView2 (WinForms control and Core): the browser core needs Edge's WebView2 runtime,
' which this machine cannot have. The control loads a page over HTTP (cookies kept, redirects followed), shows its
' text, its links and its first form's inputs (submitted by its buttons), and runs no script: each
' chrome.webview.postMessage(VALUE) the page holds posts VALUE as a web message.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading.Tasks
Imports Microsoft.Web.WebView2.Core

Namespace Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits Control

        Private ReadOnly txtPage As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        Private ReadOnly pnlPage As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Private uriSource As Uri

        Public Event NavigationStarting As EventHandler(Of CoreWebView2NavigationStartingEventArgs)
        Public Event NavigationCompleted As EventHandler(Of CoreWebView2NavigationCompletedEventArgs)
        Public Event CoreWebView2InitializationCompleted As EventHandler(Of CoreWebView2InitializationCompletedEventArgs)
        Public Event WebMessageReceived As EventHandler(Of CoreWebView2WebMessageReceivedEventArgs)

        Public Sub New()
            Controls.Add(txtPage)
            Controls.Add(pnlPage)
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

        ''' <summary>A GET, or a POST of a form's fields when strBody is given.</summary>
        Private Sub Navigate(uriTarget As Uri, Optional strBody As String = Nothing)
            EnsureCoreWebView2Async()
            uriSource = uriTarget
            RaiseEvent NavigationStarting(Me, New CoreWebView2NavigationStartingEventArgs())
            Dim strPage As String
            Try
                Dim reqPage As WebRequest = WebRequest.Create(uriTarget)
                If TypeOf reqPage Is HttpWebRequest Then CType(reqPage, HttpWebRequest).CookieContainer = _CoreWebView2.CookieManager.Cookies
                If strBody IsNot Nothing Then
                    reqPage.Method = "POST"
                    reqPage.ContentType = "application/x-www-form-urlencoded"
                    Using stBody As Stream = reqPage.GetRequestStream()
                        Dim aBody As Byte() = System.Text.Encoding.UTF8.GetBytes(strBody)
                        stBody.Write(aBody, 0, aBody.Length)
                    End Using
                End If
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
            ShowLinksAndForm(strPage)
            ' A single-quoted string is posted as the JSON string it is; anything else as written.
            For Each m As Match In Regex.Matches(strPage, "chrome\.webview\.postMessage\((.*?)\)\s*;?\s*(?=<|$)", RegexOptions.Multiline)
                Dim strJson As String = m.Groups(1).Value.Trim()
                If strJson.Length > 1 AndAlso strJson.StartsWith("'") AndAlso strJson.EndsWith("'") Then strJson = """" & strJson.Substring(1, strJson.Length - 2).Replace("""", "\""") & """"
                RaiseEvent WebMessageReceived(Me, New CoreWebView2WebMessageReceivedEventArgs(strJson))
            Next
            RaiseEvent NavigationCompleted(Me, New CoreWebView2NavigationCompletedEventArgs())
        End Sub

        ''' <summary>A LinkLabel per link; for the first form a TextBox per input (named as the input) and a Button per submit.</summary>
        Private Sub ShowLinksAndForm(strPage As String)
            pnlPage.Controls.Clear()
            For Each mLink As Match In Regex.Matches(strPage, "(?is)<a\s([^>]*)>(.*?)</a>")
                Dim uriLink As New Uri(uriSource, AttributeValue(mLink.Groups(1).Value, "href"))
                Dim lnkPage As New LinkLabel With {.Text = Regex.Replace(mLink.Groups(2).Value, "<[^>]*>", ""), .AutoSize = True}
                AddHandler lnkPage.LinkClicked, Sub() Navigate(uriLink)
                pnlPage.Controls.Add(lnkPage)
            Next
            Dim mForm As Match = Regex.Match(strPage, "(?is)<form([^>]*)>(.*?)</form>")
            If Not mForm.Success Then Exit Sub
            Dim uriAction As New Uri(uriSource, AttributeValue(mForm.Groups(1).Value, "action"))
            Dim boolPost As Boolean = LCase(AttributeValue(mForm.Groups(1).Value, "method")) = "post"
            Dim lstFields As New List(Of Control)
            For Each mInput As Match In Regex.Matches(mForm.Groups(2).Value, "(?i)<input\b([^>]*)>")
                Dim strName As String = AttributeValue(mInput.Groups(1).Value, "name")
                Dim strType As String = LCase(AttributeValue(mInput.Groups(1).Value, "type"))
                If strType = "submit" Then
                    Dim btnSubmit As New Button With {.Name = strName, .Text = AttributeValue(mInput.Groups(1).Value, "value"), .AutoSize = True}
                    AddHandler btnSubmit.Click, Sub()
                                                    Dim strQuery As String = String.Join("&", lstFields.Concat({btnSubmit}).Where(Function(c) c.Name <> "").Select(Function(c) WebUtility.UrlEncode(c.Name) & "=" & WebUtility.UrlEncode(c.Text)))
                                                    If boolPost Then Navigate(uriAction, strQuery) Else Navigate(New Uri(uriAction.GetLeftPart(UriPartial.Path) & "?" & strQuery))
                                                End Sub
                    pnlPage.Controls.Add(btnSubmit)
                Else
                    If strType <> "hidden" Then pnlPage.Controls.Add(New Label With {.Text = strName, .AutoSize = True})
                    Dim txtField As New TextBox With {.Name = strName, .Text = AttributeValue(mInput.Groups(1).Value, "value"), .UseSystemPasswordChar = strType = "password", .Visible = strType <> "hidden"}
                    lstFields.Add(txtField)
                    pnlPage.Controls.Add(txtField)
                End If
            Next
        End Sub

        Private Shared Function AttributeValue(strTag As String, strName As String) As String
            Dim m As Match = Regex.Match(strTag, "(?i)\b" & strName & "\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]*))")
            Return WebUtility.HtmlDecode(m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value)
        End Function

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
