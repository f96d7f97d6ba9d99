Partial Public Class Utils
    Public Shared ReadOnly cCOLORAppMainStandard As Color = Color.FromArgb(96, 92, 107)
    Public Shared ReadOnly cPathPlayerAssets As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PlayerAssets")
    Public Const cFileClipboardPaused As String = "ClipboardPaused.png"
    Public Shared gintDebugFileNum As Integer = 2

    Public NotInheritable Class strP2
        Public Const gstrUserVar_UserName As String = "%USERNAME%"
    End Class

    ''' <summary>Codec names, one a line, that funcIsDirectXInstalled looks for.</summary>
    Public NotInheritable Class Setting
        Public Shared encoders As String = ""
    End Class

    Public NotInheritable Class fUIUpdate
        Public Shared Sub subUIUpdatePrepSetText(ByVal ctrlX As Control, ByVal strText As String)
            If ctrlX.InvokeRequired Then
                ctrlX.BeginInvoke(Sub() ctrlX.Text = strText)
            Else
                ctrlX.Text = strText
            End If
        End Sub
    End Class

    ''' <summary>objDefault when objX is Nothing or DBNull, else objX.</summary>
    Public Shared Function nvl(ByVal objX As Object, ByVal objDefault As Object) As Object
        Return If(objX Is Nothing OrElse IsDBNull(objX), objDefault, objX)
    End Function

    Public Shared Function funcToString(ByVal objX As Object) As String
        Return CStr(funcDBValueToString(objX))
    End Function

    Public Shared Function funcStringReplace(ByVal strX As String, ByVal strFind As String, ByVal strReplace As String) As String
        Return Replace(strX, strFind, strReplace)
    End Function
    ''' <summary>Zero-based position of strFind in strX from intStart, -1 when absent.</summary>
    Public Shared Function funcInstr(ByVal strX As String, ByVal strFind As String, Optional ByVal intStart As Integer = 0) As Integer
        Return strX.IndexOf(strFind, intStart, StringComparison.Ordinal)
    End Function

    ''' <summary>Zero-based counterpart of Mid.</summary>
    Public Shared Function funcMidStr(ByVal strX As String, ByVal intStart As Integer, ByVal intLength As Integer) As String
        Return Mid(strX, intStart + 1, intLength)
    End Function

    Public Shared Function funcPascalCase(ByVal strX As String) As String
        Return StrConv(strX, VbStrConv.ProperCase)
    End Function

    ''' <summary>The Lang resource named strKey, or the key itself where there is none.</summary>
    Public Shared Function ITS_GetLangText(ByVal strKey As String) As String
        Return If(My.Resources.Lang.ResourceManager.GetString(strKey), strKey)
    End Function

    Public Shared Function funcGetVariableValueBetweenBrackets(ByVal strX As String) As String
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strX, "\[(.*?)\]")
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

    ''' <summary>The text after the first strMarker, up to the next one or the end; "" without a marker.</summary>
    Public Shared Function GetBetWeenString(ByVal strX As String, ByVal strMarker As String, ByVal boolIgnoreCase As Boolean) As String
        Dim cmp As StringComparison = If(boolIgnoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
        Dim intStart As Integer = strX.IndexOf(strMarker, cmp)
        If intStart < 0 Then Return ""
        intStart += strMarker.Length
        Dim intEnd As Integer = strX.IndexOf(strMarker, intStart, cmp)
        Return If(intEnd < 0, strX.Substring(intStart), strX.Substring(intStart, intEnd - intStart))
    End Function

    Public Shared Function CorrectTrailingChar(ByVal strPath As String) As String
        Return strPath.TrimEnd("\"c, "/"c) & "\"
    End Function

    Public Shared Sub subReleaseObject(ByVal objX As Object)
        If TypeOf objX Is IDisposable Then CType(objX, IDisposable).Dispose()
    End Sub

    Public Shared Function funcGetComboboxItemText(ByVal objItem As Object) As String
        Return If(TypeOf objItem Is ComboboxItem, CType(objItem, ComboboxItem).Text, CStr(objItem))
    End Function
    Public Shared Function funcGetComboboxItemValue(ByVal objItem As Object) As String
        Return If(TypeOf objItem Is ComboboxItem, CType(objItem, ComboboxItem).Value, "")
    End Function
    Public Shared Function funcGetComboboxItemTag(ByVal objItem As Object) As Object
        Return If(TypeOf objItem Is ComboboxItem, CType(objItem, ComboboxItem).Tag, Nothing)
    End Function
    Public Shared Function funcGetComboboxItemTag2(ByVal objItem As Object) As Object
        Return If(TypeOf objItem Is ComboboxItem, CType(objItem, ComboboxItem).Tag2, Nothing)
    End Function

    ''' <summary>strFnP cut before the last strExtension (or its own extension), then strExtension added if boolAdd.</summary>
    Public Shared Function funcChangeFileExtension(ByVal strFnP As String, ByVal strExtension As String, ByVal boolAdd As Boolean) As String
        Dim intPos As Integer = strFnP.LastIndexOf(strExtension, StringComparison.OrdinalIgnoreCase)
        If intPos < 0 Then intPos = strFnP.Length - IO.Path.GetExtension(strFnP).Length
        Return strFnP.Substring(0, intPos) & If(boolAdd, strExtension, "")
    End Function

    ''' <summary>The program's data folder, holding the Logs folder that subLog writes to.</summary>
    Public Shared Function funcLogFileFnP2() As String
        Dim strFolder As String = funcCombinePath(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SynoNor")
        subCreateDirectory(funcCombinePath(strFolder, "Logs"))
        Return strFolder
    End Function

    ''' <summary>True while a debugger watches the log live; line breaks are then kept.</summary>
    Public Shared Function funcTestOnlineFlag() As Boolean
        Return Debugger.IsAttached
    End Function

    ''' <summary>Each line break as the text \r\n followed by intIndent spaces, so a log entry stays on one line.</summary>
    Public Shared Function funcReplaceCRLFbyRN(ByVal strX As String, ByVal intIndent As Integer) As String
        Return strX.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, "\r\n" & Space(intIndent))
    End Function

    Public Shared Function funcBase64Decode(ByVal strX As String) As String
        Try
            Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(strX))
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
