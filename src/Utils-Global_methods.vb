' Shared helper routines for the Utils class: Win32 declarations, process-wide state kept in
' shared fields behind properties, release of OleDb objects, and string, number, time, file-name
' and DataTable helpers. Instance fields hold the data readers, connections and adapter that
' Dispose releases, while shared fields keep one value for the whole process and all instances.
' Several properties fill their cached value on the first read while it is blank. Most helpers
' catch their own exceptions and return an empty string, the input unchanged or another default
' instead of throwing, so callers should check for those values rather than rely on exceptions.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web
Imports System.Xml
Partial Public Class Utils
    Implements IDisposable

#Region "Def DLLs"

    ''' <summary>Capture part of screen instead of everything</summary>
    Public Declare Function PrintWindow Lib "user32" (ByVal hWnd As Integer, ByVal hdcBlt As Integer, ByVal nFlags As Integer) As Integer

    ''' <summary>Capture part of screen instead of everything</summary>
    Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As IntPtr, ByRef rectangle As Rect) As Boolean

    ''' <summary>SetErrorMode http://msdn.microsoft.com/en-us/library/ms680621(VS.85).aspx</summary>
    Private Declare Auto Function SetErrorMode Lib "kernel32" (ByVal p0 As Integer) As Integer

    ''' <summary>FindWindow http://msdn2.microsoft.com/en-us/library/ms633499.aspx</summary>
    Private Declare Function FindWindowA Lib "user32" (ByVal p0 As String, ByVal p1 As String) As Integer

    ''' <summary>GetWindowThreadProcessId http://msdn2.microsoft.com/en-us/library/ms633522.aspx</summary>
    Friend Declare Function GetWindowThreadProcessId Lib "user32" (ByVal p0 As Integer, ByRef p1 As Integer) As Integer

    ''' <summary>OpenProcess http://msdn2.microsoft.com/en-us/library/ms684320.aspx</summary>
    Private Declare Function OpenProcess Lib "Kernel32" (ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer) As Integer

    ''' <summary>CloseHandle http://msdn2.microsoft.com/en-us/library/ms724211.aspx</summary>
    Private Declare Function CloseHandle Lib "Kernel32" (ByVal p0 As Integer) As Integer

    ''' <summary>TerminateProcess http://msdn2.microsoft.com/en-us/library/ms686714.aspx</summary>
    Private Declare Function TerminateProcess Lib "Kernel32" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer

    ''' <summary>PostMessage http://msdn2.microsoft.com/en-us/library/ms644944.aspx</summary>
    Private Declare Function PostMessageA Lib "user32" (ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer, ByVal p3 As Integer) As Integer

    ''' <summary>GenerateConsoleCtrlEvent http://msdn2.microsoft.com/en-us/library/ms683155.aspx</summary>
    Public Declare Function GenerateConsoleCtrlEvent Lib "kernel32" (ByVal dwCtrlEvent As Integer, ByVal dwProcessGroupId As Integer) As Integer

    ''' <summary>
    ''' Loads a DLL through the ANSI entry point and returns its module handle, zero on failure;
    ''' pass that handle to FreeLibrary to release it.
    ''' </summary>
    Public Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer

    Public Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer

#End Region

#Region "Propetries & Definitions"

#Region "Vars"

    ''' <summary>
    ''' Counter behind funcFreeFile; its starting value is above 999, so the first call wraps it to
    ''' 101.
    ''' </summary>
    Public Shared globIntFreeFile As Integer = 5832

    ''' <summary>
    ''' Holds convert job ids for the whole process; the property hands out this same list, so
    ''' changes made through it are seen by every caller.
    ''' </summary>
    Private Shared _convertJobIds As ArrayList = New ArrayList
    Private Shared _macAddress As String
    Private Shared _spareText As String
    Private Shared _spareTable As DataTable
    Private Shared _mediaProfilesGlobal As DataTable = New DataTable
    Private Shared _mediaProfilesCustom As DataTable = New DataTable
    Private Shared _uid As String
    Private Shared _userViewPerms As String
    Private Shared _userAddPerms As String
    Private Shared _userEditPerms As String
    Private Shared _userSettings As String
    Private Shared _userDetails As String
    ''' <summary>
    ''' Stays at Date.MinValue until a value is assigned through propLastConvertProcessStartedAt.
    ''' </summary>
    Private Shared _lastConvertProcessStartedAt As Date = Date.MinValue
    Private Shared _spareInt1 As Integer
    Private Shared _spareInt2 As Integer
    Private Shared _spareInt3 As Integer
    Private Shared _spareInt4 As Integer
    ''' <summary>
    ''' One generator shared by the process, read through propRandom, so that subWait does not
    ''' reseed on every loop.
    ''' </summary>
    Private Shared _random As Random = New Random
    Private Shared _spareInt5 As Integer
    Private Shared _spareInt6 As Integer
    Private Shared _spareInt7 As Integer
    Private Shared _spareInt8 As Integer
    Private Shared _spareInt10 As Integer = 0
    Private Shared _spareInt11 As Integer = 0
    Private Shared _blankTextA As String = ""
    Private Shared _blankTextB As String = ""
    Public Shared globBoolDownloadCancelled As Boolean = False
    Private Shared _blankTextC As String = ""
    Public Shared globBoolCancelCopy As Boolean = False

#End Region

#End Region

#Region "Subs & Functions"

#Region "Global"

#Region "Object Disposal"

    ''' <summary>
    ''' Dispose releases only DR, DS, oleDBDA and globOleDbConn; DR2, DR3, the second and third
    ''' connections and DT must be released by callers through the two sub helpers below.
    ''' </summary>
    Public DR As OleDbDataReader
    Public DR2 As OleDbDataReader
    Public DR3 As OleDbDataReader
    Public globOleDbConn As OleDbConnection
    Public globOleDbConn2 As OleDbConnection
    Public globOleDbConn3 As OleDbConnection

    ''' <summary>
    ''' Shared, so every instance reads the same connection string.
    ''' </summary>
    Public Shared globStrConnectionString As String

    Public DS As DataSet
    Public DT As DataTable

    Public oleDBDA As OleDbDataAdapter

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

    ''' <summary>
    ''' The reader is closed before the connection because an open reader keeps its connection busy.
    ''' Any exception is swallowed, and the disposing flag does not change what is released.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Dim dateEntered As Date = Date.Now
        Try
            subDisposeOfDataReader(DR)
            If DS IsNot Nothing Then
                ' Dispose of the variable
                DS.Dispose()
                DS = Nothing
            End If
            If oleDBDA IsNot Nothing Then
                ' Dispose of the variable
                oleDBDA.Dispose()
                oleDBDA = Nothing
            End If
            subDisposeOfDataConnection(globOleDbConn)
        Catch ex As Exception
            ' While the process is shutting down, End stops it at once rather than continuing past
            ' the failure.
            If Environment.HasShutdownStarted Then End
        End Try
    End Sub

    ''' <summary>Disposes of all the data components in the page</summary>
    Public Sub subDisposeOfDataConnection(ByRef connX As OleDbConnection)
        If connX IsNot Nothing Then
            connX.Close()
            connX.Dispose()
            connX = Nothing
        End If
    End Sub

    ''' <summary>Disposes of all the data components in the page</summary>
    Public Sub subDisposeOfDataReader(ByRef drX As OleDbDataReader)
        If drX IsNot Nothing Then
            If Not drX.IsClosed Then
                ' Dispose of the variable
                drX.Close()
            End If
            drX = Nothing
        End If
    End Sub

#End Region

#Region "Subs & Funcs"

    ''' <summary>Converts illegal XML characters (&amp;, &lt;, &quot;, etc) to their XML entity</summary>
    Public Shared Function funcXMLEscape(ByVal strX As String) As String
        ' HtmlEncode escapes the characters that are special in XML text and attributes, so its
        ' output can be placed in XML.
        Return HttpUtility.HtmlEncode(strX)
    End Function

    ''' <summary>
    ''' The previous error mode returned by the call is discarded; the new mode applies to the whole
    ''' process.
    ''' </summary>
    Public Shared Sub subSetErrorMode()
        ' Suppress the GUI error dialog
        Dim intResult As Integer = SetErrorMode(2)
    End Sub

    Public Shared Property propUserViewPerms() As String
        Get
            Return _userViewPerms
        End Get
        Set(ByVal value As String)
            _userViewPerms = value
        End Set
    End Property

    Public Shared Property propUserAddPerms() As String
        Get
            Return _userAddPerms
        End Get
        Set(ByVal value As String)
            _userAddPerms = value
        End Set
    End Property

    Public Shared Property propUserEditPerms() As String
        Get
            Return _userEditPerms
        End Get
        Set(ByVal value As String)
            _userEditPerms = value
        End Set
    End Property

    Public Shared Property propUserSettings() As String
        Get
            Return _userSettings
        End Get
        Set(ByVal value As String)
            _userSettings = value
        End Set
    End Property

    Public Shared Property propUserDetails() As String
        Get
            Return _userDetails
        End Get
        Set(ByVal value As String)
            _userDetails = value
        End Set
    End Property

    ''' <summary>
    ''' In VB a Nothing string compares equal to "", so the first read stores the current file time
    ''' as a decimal string, and every later read returns that same value for the life of the
    ''' process.
    ''' </summary>
    Public Shared ReadOnly Property propUID() As String
        Get
            If _uid = "" Then _uid = Now.ToFileTime.ToString
            Return _uid
        End Get
    End Property

    ''' <summary>
    ''' funcGetMACAddress is called only while the cached value is blank, so a blank result is
    ''' retried on the next read, and setting "" forces a new lookup.
    ''' </summary>
    Public Shared Property propMacAddress() As String
        Get
            If _macAddress = "" Then _macAddress = funcGetMACAddress()
            Return _macAddress
        End Get
        Set(ByVal value As String)
            _macAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a trimmed string, held in an Object. DBNull, Nothing, whitespace-only values and
    ''' values that fail CStr all end up empty and take the fallback value. When a positive limit is
    ''' exceeded, the text is cut to that many characters and then, if possible, back to the last
    ''' space with "..." added. For example "The quick brown fox" with limit 10 cuts to "The quick "
    ''' with its last space at 9, which passes the test, giving "The quick...".
    ''' </summary>
    Public Shared Function funcDBValueToString(ByVal dbvalue As Object, Optional ByVal objValueToReturnIfEmpty As Object = "", Optional ByVal intLimitToChars As Integer = 0) As Object
        Try
            funcDBValueToString = "" 'sets default function value
            If dbvalue IsNot DBNull.Value Then
                If dbvalue IsNot Nothing Then
                    Try
                        funcDBValueToString = Trim(CStr(dbvalue))
                    Catch ex As Exception
                        ' This should never happen! But nothing is worse than a record that can't be displayed or opened!
                        funcDBValueToString = ""
                    End Try
                    If intLimitToChars > 0 And (funcDBValueToString.Length > intLimitToChars) Then
                        ' Use this if want to display a maximum number of chars
                        Dim strShortened As String = Trim(CStr(funcDBValueToString)).Substring(0, intLimitToChars)
                        Dim intDotPos As Long = strShortened.LastIndexOf(" ")
                        ' The space must be past position 16 minus the limit, so short limits need
                        ' a late space, limits of 16 or more accept any space after position 0,
                        ' and limits of 8 or less skip this check.
                        If intDotPos > 0 And (intLimitToChars <= 8 OrElse intDotPos > (6 - (intLimitToChars - 10))) Then
                            funcDBValueToString = strShortened.Substring(0, CInt(intDotPos)) & "..."
                        Else
                            funcDBValueToString = strShortened
                        End If
                    End If
                End If
            End If
            ' A Nothing fallback is turned into an empty string, so the result is never Nothing.
            If funcDBValueToString = "" Then
                If objValueToReturnIfEmpty Is Nothing Then objValueToReturnIfEmpty = String.Empty
                funcDBValueToString = CStr(objValueToReturnIfEmpty)
            End If
        Catch ex As Exception
            funcDBValueToString = ""
        End Try
        Return funcDBValueToString
    End Function

    ''' <summary>
    ''' Rounds the seconds and drops the sign, then builds days:hours:minutes:seconds with days and
    ''' hours left out while zero and hours not padded. For example 3725 gives "1:02:05", 65 gives
    ''' "01:05" and 90061 gives "1:1:01:01". Decimal rounding is banker's, so 2.5 becomes 2.
    ''' Non-numeric or empty input returns "".
    ''' </summary>
    Public Shared Function funcTimespanFromSecs(ByVal strSecs As String, Optional ByVal boolNoSecondsPlease As Boolean = False) As String
        Try
            funcTimespanFromSecs = ""
            If strSecs <> "" Then
                If funcIsNumeric(strSecs) Then
                    ' The literal equal to Integer.MinValue is shown as "---" instead of a
                    ' duration.
                    If strSecs = "-2147483648" Then Return "---"
                    Dim tsX As TimeSpan
                    Dim strResult As String
                    Dim decSecs As Decimal = Math.Abs(Math.Round(CDec(strSecs)))
                    strSecs = decSecs.ToString("0")
                    tsX = TimeSpan.FromSeconds(CDbl(strSecs))
                    strResult = ""
                    If tsX.Days > 0 Then strResult = tsX.Days.ToString & ":"
                    If tsX.Hours > 0 Or tsX.Days > 0 Then strResult = strResult & CDec(tsX.Hours).ToString("0") & ":"
                    strResult = strResult & CDec(tsX.Minutes).ToString("00")
                    If Not boolNoSecondsPlease Then strResult = strResult & ":" & CDec(tsX.Seconds).ToString("00")
                    funcTimespanFromSecs = strResult
                End If
            End If
        Catch ex As Exception
            funcTimespanFromSecs = ""
        End Try
        Return funcTimespanFromSecs
    End Function

    ''' <summary>
    ''' Matches on the lowercased moniker text only; Nothing or empty input is False.
    ''' </summary>
    Public Shared Function funcIsDeviceFirewireOrUSB(ByVal strMoniker As String) As Boolean
        Dim boolResult As Boolean = False
        If strMoniker <> "" Then
            strMoniker = strMoniker.ToLower()
            If strMoniker.Contains("usb#") Or strMoniker.Contains("1394#") Then Return True
        End If
        Return boolResult
    End Function

    ''' <summary>
    ''' Paths without an apostrophe are trimmed and checked with File.Exists, and those with one go
    ''' to the VB Dir function untrimmed. A path that Dir does not find leaves the default False.
    ''' </summary>
    Public Shared Function funcFileExists(ByVal strFNP As String) As Boolean
        If strFNP Is Nothing Then
            funcFileExists = False
        ElseIf strFNP = "" Then
            funcFileExists = False
        ElseIf strFNP.IndexOf("'") = -1 Then
            funcFileExists = File.Exists(strFNP.Trim())
        ElseIf Dir(strFNP, FileAttribute.Normal) <> "" Then
            funcFileExists = True
        End If
    End Function

    ''' <summary>
    ''' Getter returns the shared list itself, not a copy.
    ''' </summary>
    Public Shared Property propConvertJobIDsIdentified() As ArrayList
        Get
            Return _convertJobIds
        End Get
        Set(ByVal value As ArrayList)
            _convertJobIds = value
        End Set
    End Property

    Public Shared Property propLastConvertProcessStartedAt() As Date
        Get
            Return _lastConvertProcessStartedAt
        End Get
        Set(ByVal value As Date)
            _lastConvertProcessStartedAt = value
        End Set
    End Property

    ''' <summary>
    ''' Both tables start as empty DataTables, so readers get Nothing only after Nothing is
    ''' assigned.
    ''' </summary>
    Public Shared Property propMediaProfilesDatatable_Global() As DataTable
        Get
            Return _mediaProfilesGlobal
        End Get
        Set(ByVal value As DataTable)
            _mediaProfilesGlobal = value
        End Set
    End Property

    Public Shared Property propMediaProfilesDatatable_Custom() As DataTable
        Get
            Return _mediaProfilesCustom
        End Get
        Set(ByVal value As DataTable)
            _mediaProfilesCustom = value
        End Set
    End Property

#Region "Accessor"

    ''' <summary>
    ''' Exposes the one shared generator that subWait uses.
    ''' </summary>
    Public Shared ReadOnly Property propRandom() As Random
        Get
            Return _random
        End Get
    End Property

#End Region

#End Region

#End Region

    ''' <summary>
    ''' DBNull and Nothing both give "" (CStr of Nothing is empty), and any conversion error also
    ''' gives "". The attribute makes the debugger step over this function.
    ''' </summary>
    <DebuggerStepThrough()> Public Shared Function funcToLower(ByVal objX As Object) As String
        Dim strResult As String = String.Empty
        Try
            If objX IsNot DBNull.Value Then
                strResult = LCase(Trim(CStr(objX)))
            End If
        Catch ex As Exception
        End Try
        Return strResult
    End Function

    <DebuggerStepThrough()> Public Shared Function funcToUpper(ByVal objX As Object) As String
        Dim strResult As String = String.Empty
        Try
            If objX IsNot DBNull.Value Then
                strResult = UCase(Trim(CStr(objX)))
            End If
        Catch ex As Exception
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' The table is copied because a DataTable can belong to only one DataSet, and renaming the
    ''' copy leaves the caller's table name unchanged. The result is the XML string of the DataSet,
    ''' with one element per row named after strTableName, wrapped in the default data set element.
    ''' </summary>
    Public Shared Function funcXMLDocFromDataTable(ByVal dtX As DataTable, ByVal strTableName As String) As Object
        dtX = dtX.Copy()
        Dim dsX As DataSet = New DataSet
        dsX.Tables.Add(dtX)
        dsX.Tables(0).TableName = strTableName
        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc.LoadXml(dsX.Tables(0).DataSet.GetXml())
        Return xmlDoc.DocumentElement.OuterXml
    End Function

    ''' <summary>
    ''' Changes the passed table in place and returns that same table: DBNull becomes "" in string
    ''' columns, Date.MinValue in DateTime columns and 0 in all other columns. A failure is thrown
    ''' again as a plain Exception that carries only the original message.
    ''' </summary>
    Public Shared Function funcRemoveNullsFromDataTable(ByVal dtX As DataTable) As DataTable
        Try
            For intRow As Integer = 0 To dtX.Rows.Count - 1
                For intCol As Integer = 0 To dtX.Columns.Count - 1
                    If dtX.Rows(intRow)(intCol) Is DBNull.Value Then
                        If dtX.Columns(intCol).DataType Is Type.GetType("System.String") Then
                            dtX.Rows(intRow)(intCol) = String.Empty
                        ElseIf dtX.Columns(intCol).DataType Is Type.GetType("System.DateTime") Then
                            dtX.Rows(intRow)(intCol) = Date.MinValue
                        Else
                            dtX.Rows(intRow)(intCol) = 0
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            If Environment.HasShutdownStarted Then
                End
            Else
                Throw New Exception(ex.Message)
            End If
        Finally
            funcRemoveNullsFromDataTable = dtX
        End Try
    End Function

    ''' <summary>
    ''' Removes one trailing copy of strTrim by adding the "&lt;&lt;END&gt;&gt;" marker so that only
    ''' a match at the very end can be replaced. For example "Report.TXT" with ".txt" and no case
    ''' check gives "Report". Empty input and any exception return the string unchanged.
    ''' </summary>
    Public Shared Function funcTrimEnd(ByVal strString As String, ByVal strTrim As String, Optional ByVal boolCaseSensitive As Boolean = False) As String
        Try
            If strString <> "" Then
                If boolCaseSensitive = False Then
                    ' Not case sensitive
                    If strString.ToLower().EndsWith(strTrim.ToLower()) Then
                        Return funcReplaceNonCaseSensitive(strString & "<<END>>", strTrim & "<<END>>", "")
                    End If
                End If
                If boolCaseSensitive Then
                    ' Case sensitive
                    If strString.EndsWith(strTrim) Then
                        Return (strString & "<<END>>").Replace(strTrim & "<<END>>", "")
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return strString
    End Function

    ''' <summary>
    ''' Searches the lowercased text from intCount and splices in the replacement, then moves past
    ''' what it inserted so the replacement text is not searched again. With an empty replacement
    ''' the index stays put because the text shifted left. For example "aBcabc", "ABC", "x" gives
    ''' "xabc" and then "xx".
    ''' </summary>
    Public Shared Function funcReplaceNonCaseSensitive(ByVal strSource As String, ByVal strFind As String, ByVal strReplace As String) As String
        funcReplaceNonCaseSensitive = strSource
        Dim intCount As Integer = 0
        Do
            intCount = funcReplaceNonCaseSensitive.ToLower().IndexOf(strFind.ToLower(), intCount)
            If intCount = -1 Then Exit Do
            funcReplaceNonCaseSensitive = funcReplaceNonCaseSensitive.Substring(0, intCount) & strReplace & funcReplaceNonCaseSensitive.Substring(intCount + strFind.Length, funcReplaceNonCaseSensitive.Length - intCount - strFind.Length)
            If String.IsNullOrEmpty(strReplace) = False Then intCount += strReplace.Length
        Loop
        Return funcReplaceNonCaseSensitive
    End Function

    ''' <summary>
    ''' Increments the shared counter, skipping 10 and 99 and wrapping anything above 999 to 101, so
    ''' values run 101 to 999 once wrapped. From the start value, the first call returns "101" and
    ''' the next "102". An error falls back to a random number in the same range.
    ''' </summary>
    Public Shared Function funcFreeFile() As String
        Try
            globIntFreeFile += 1
            If globIntFreeFile = 10 Then globIntFreeFile = 11
            If globIntFreeFile = 99 Then globIntFreeFile += 1
            If globIntFreeFile > 999 Then globIntFreeFile = 101
            funcFreeFile = CStr(globIntFreeFile)
        Catch ex As Exception
            funcFreeFile = CStr(New Random().Next(101, 999))
        End Try
    End Function

    ''' <summary>
    ''' File time counts 100-nanosecond ticks, so milliseconds times 10000 gives the limit, and 500
    ''' ms means 5,000,000 ticks, about 25 sleeps of 20 ms. About one loop in 150 pumps UI messages,
    ''' so event handlers can run during the wait. The wait lasts at least one sleep, even for zero.
    ''' </summary>
    Public Shared Sub subWait(ByVal intMillisecs As Double)
        Try
            Dim enteredAt As Long = Now.ToFileTime
            Do
                If propRandom.Next(0, 150) = 0 Then
                    Application.DoEvents()
                End If
                Thread.Sleep(20)
            Loop Until Now.ToFileTime - enteredAt > intMillisecs * 10000
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each tag becomes a space rather than nothing, so "&lt;b&gt;Hi&lt;/b&gt;there" becomes " Hi
    ''' there" and words stay apart; a "&lt;" with no closing "&gt;" is left as it is.
    ''' </summary>
    Public Shared Function funcRemoveHTMLTags(ByVal strX As String) As String
        funcRemoveHTMLTags = ""
        Try
            If strX = "" Then Return ""
            Return Regex.Replace(strX, "<[^>]*>", " ")
        Catch ex As Exception
            Return strX
        End Try
    End Function

    ''' <summary>
    ''' Sorts a copy with the default ArrayList comparer. Arrays of zero or one element come back as
    ''' the same instance, and Nothing comes back as Nothing through the catch.
    ''' </summary>
    Public Shared Function funcSortArray(ByVal arrX As String()) As String()
        funcSortArray = arrX
        Try
            If arrX.Length > 1 Then Dim ar As ArrayList = New ArrayList(arrX) : ar.Sort() : Return CType(ar.ToArray(GetType(String)), String())
        Catch ex As Exception
            Return arrX
        End Try
    End Function

    ''' <summary>
    ''' Collapses any run of spaces, tabs or line breaks into one space without trimming the ends.
    ''' </summary>
    Public Shared Function funcRemoveDoubleSpacing(ByVal strX As String) As String
        Return Regex.Replace(strX, "\s+", " ")
    End Function

    ''' <summary>
    ''' Trims and doubles each apostrophe for use inside a quoted SQL literal; Nothing gives ""
    ''' because CStr of Nothing is empty.
    ''' </summary>
    Public Shared Function funcApos(ByVal strX As Object) As String
        Try
            funcApos = CStr(strX).Trim().Replace("'", "''")
        Catch ex As Exception
            funcApos = ""
        End Try
    End Function

    ''' <summary>
    ''' Adds " (1)", " (2)" and so on before the extension until no file exists, so if "b.txt" and
    ''' "b (1).txt" exist the result is "b (2).txt". The counter is a Short, so overflow ends the
    ''' loop through the catch with the last candidate.
    ''' </summary>
    Public Shared Function funcGetUniqueFilename(ByVal strFullFNP As String) As String
        funcGetUniqueFilename = ""
        Dim strExtension, strFilename, strFolder As String
        Dim intCount As Short
        Try
            strExtension = Path.GetExtension(strFullFNP)
            strFilename = Path.GetFileNameWithoutExtension(strFullFNP)
            strFolder = Path.GetDirectoryName(strFullFNP)
            funcGetUniqueFilename = funcCombinePath(strFolder, strFilename & strExtension, "", "", "", "", "")
            While File.Exists(funcGetUniqueFilename)
                intCount += 1
                funcGetUniqueFilename = funcCombinePath(strFolder, strFilename & " (" & CStr(intCount) & ")" & strExtension, "", "", "", "", "")
            End While
        Catch ex As Exception
        End Try
        Return funcGetUniqueFilename
    End Function

    ''' <summary>
    ''' CDate of Nothing gives the default date, so the Nothing check then uses Now. The name is the
    ''' date, the long time string without colons and the seconds since midnight, so 14:05:09 adds
    ''' "50709". The long time and date strings depend on culture; a parse failure or a value that
    ''' is not a date falls back to yyyyMMddHHmmss.
    ''' </summary>
    Public Shared Function funcGetFilenameFromDateTime(Optional ByVal dtX As Object = Nothing, Optional ByVal strExtension As String = "") As String
        Try
            Dim dtValue As Date = CDate(dtX)
            If dtX Is Nothing Then
                dtValue = Date.Now
            End If
            funcGetFilenameFromDateTime = dtValue.ToString("yyyyMMdd") & "-" & dtValue.ToLongTimeString.Replace(":", "") & "-" & CStr(CLng(dtValue.Subtract(CDate(CStr(dtValue.Date) & " 00:00")).TotalSeconds)) & strExtension
        Catch ex As Exception
            funcGetFilenameFromDateTime = Now.ToString("yyyyMMddHHmmss") & strExtension
        End Try
    End Function

    ''' <summary>
    ''' Uses powers of 1024. Below 1KB, including zero and negatives, gives "&lt; 1KB". KB values
    ''' are rounded with CLng, banker's rounding, so 1536 bytes gives "2KB". MB uses "0" by default,
    ''' so 5,242,880 gives "5MB", and GB uses "0.00", so 1,610,612,736 gives "1.50GB".
    ''' </summary>
    <DebuggerStepThrough()> Public Shared Function funcFormatFilesize(ByVal strFilesizeBytes As String, Optional ByVal strFormat As String = "") As String
        If strFilesizeBytes = "" Then Return ""
        If Not funcIsNumeric(strFilesizeBytes) Then Return ""

        Dim decFilesizeBytes As Decimal = CDec(strFilesizeBytes)
        If decFilesizeBytes = 0 Then Return "< 1KB"
        If decFilesizeBytes < 1 * 1024 Then Return "< 1KB"
        If decFilesizeBytes < 1 * 1024 * 1024 Then Dim localKB As Long = CLng(decFilesizeBytes / 1024) : Return localKB.ToString(strFormat) & "KB"
        If decFilesizeBytes < 1 * 1024 * 1024 * 1024 Then
            If strFormat = "" Then strFormat = "0"
            Dim localX1 As Decimal = Math.Abs(decFilesizeBytes / 1024 / 1024)
            Return localX1.ToString(strFormat) & "MB"
        End If

        If strFormat = "" Then strFormat = "0.00"
        Dim localX2 As Decimal = Math.Abs(decFilesizeBytes / 1024 / 1024 / 1024)
        Return localX2.ToString(strFormat) & "GB"
    End Function

    Public Shared Function funcTrimInitialUnicodeChars(ByVal strXML As String) As String
        ' Sometimes, especially where a record has been exported and re-imported, there will be invalid characters at the start of the doc.
        ' This sub is designed to identify where the first normal letters start.
        If strXML.IndexOf("<") > 0 Then
            Dim localIdx As Integer = strXML.IndexOf("<", StringComparison.CurrentCultureIgnoreCase)
            strXML = strXML.Substring(localIdx, strXML.Length - localIdx)
        End If
        Return strXML
    End Function

    ''' <summary>
    ''' Accepts an optional leading minus, at most one decimal point and digits; commas anywhere are
    ''' removed only when allowed. So "-.5" and "5." pass, while "1.2.3", "+5" and "1e3" fail.
    ''' Nothing throws inside the try and gives False.
    ''' </summary>
    Public Shared Function funcIsNumeric(ByVal strX As String, Optional ByVal boolAllowCommas As Boolean = False) As Boolean
        Dim boolResult As Boolean = False
        Try
            If strX = "0" Then Return True
            strX = strX.Trim()
            If String.IsNullOrEmpty(strX) OrElse (strX = "." OrElse (strX = "," OrElse strX = "-")) Then Return False
            strX = strX.ToLower()
            If strX.Contains(",") Then
                If Not boolAllowCommas Then Return False
                strX = strX.Replace(",", "")
            End If
            If strX.StartsWith("-") Then strX = strX.Remove(0, 1)
            If strX.Contains(".") Then strX = strX.Remove(strX.IndexOf("."), 1)
            boolResult = (Regex.Match(strX, "^[0-9]+$").Success = True)
        Catch ex As Exception
        End Try
        Return boolResult
    End Function

    ''' <summary>
    ''' Spins until the clock string changes, then returns the value from before the change, so
    ''' back-to-back calls on one thread never get the same tag. The date part depends on culture,
    ''' with only "/" removed.
    ''' </summary>
    Public Shared Function funcGetTag() As String
        funcGetTag = Replace(CStr(Now.Date), "/", "") & CStr(Now.ToFileTime)
        Do
        Loop While funcGetTag = Replace(CStr(Now.Date), "/", "") & CStr(Now.ToFileTime)
        Return funcGetTag
    End Function

#End Region

End Class
