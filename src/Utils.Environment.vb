' Shared helpers on Utils for converting between dates and Unix epoch seconds, parsing text into
' numbers, finding combobox items, listing local IPv4 addresses, resolving a user-name placeholder
' in a path, checking free space on a share, and validating rooted paths. Each helper works alone
' and shares no state, so they can be called in any order. Most of them catch their own exceptions
' and return a fallback value (0, False, an empty string or the current time) rather than
' throwing. The codec check reads Setting.encoders and logs failures through subLogErr.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Management
Imports System.Web.HttpUtility
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.IO.Pipes
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Mail
Imports System.Timers
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports VB = Microsoft.VisualBasic
Imports AForge.Video.DirectShow
Imports System.Data.OleDb

Partial Public Class Utils
    Implements IDisposable

#Region "Structs"

    '---------------------------------------------------------------------------------------------------------------

    Structure Rect
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
        ''' <summary>
        ''' Derived from the edge fields, so left 10 and right 110 give 100. The result goes
        ''' negative if right is less than left.
        ''' </summary>
        Public ReadOnly Property Width() As Integer
            Get
                Return right - left
            End Get
        End Property
        Public ReadOnly Property Height() As Integer
            Get
                Return bottom - top
            End Get
        End Property
    End Structure

#End Region

#Region "Public Shared Procedures"

    Shared Function funcFromBase64_ForFuncDecryptOnly( _
                                            strBase64 As String) As String

        Dim decValue As Long = 0
        ' Input is read as letter pairs, so empty or odd-length text yields an empty string.
        If strBase64.Length = 0 Or strBase64.Length Mod 2 > 0 Then Return ""
        Dim strBase32 As String = "abcdefghijklmnopqrstuv"
        Dim ii As Long
        Dim byte1 As Long
        Dim byte2 As Long
        ' Each pair adds firstIndex*22+secondIndex to a running sum. For example, "bc" gives
        ' 1*22+2=24 and "bcbc" gives 48. Letters missing from the alphabet (index -1) and 'a'
        ' (index 0) add nothing.
        For ii = 0 To strBase64.Length - 2 Step 2
            byte1 = strBase32.IndexOf(strBase64.Substring(CInt(ii), 1))
            byte2 = strBase32.IndexOf(strBase64.Substring(CInt(ii + 1), 1))
            If byte1 > 0 Then decValue += byte1 * 22
            If byte2 > 0 Then decValue += byte2
        Next
        Return decValue.ToString
    End Function

    Public Shared Function funcIsDirectXInstalled() As Boolean
        Try
            ' Setting.encoders holds one codec name per line. Every name must match at least one
            ' filter in the video compressor category, or the result is False.
            Dim aCodecNames As String() = Setting.encoders.Split(CChar(vbLf))

            For Each codecName As String In aCodecNames
                Dim filters = FilterInfo.GetFilters(FilterCategory.VideoCompressorCategory, codecName, "", "", "", "", "")

                If filters.Any = False Then
                    Return False
                End If
            Next

            Return True
        Catch fx As Exception
            subLogErr(fx, "")
            Return False
        End Try
    End Function

    Public Shared Function funcDateTimeToEpochSecs(DateTimeValue As Date) As Decimal
        Try
            ' Fix truncates toward zero, so 1.9 seconds after the epoch gives 1.
            Dim spanSinceEpoch As TimeSpan = DateTimeValue - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            Return CDec(Fix(spanSinceEpoch.TotalSeconds))
        Catch ofx As OverflowException
            ' An overflow during the conversion returns -1.
            Return -1
        End Try
    End Function

    Public Shared Function funcDateTimeFromEpochSecs(ByVal decEpochSecs As Double) As Date
        Try
            Dim origin As Date = New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            ' If AddSeconds throws because the value is out of range, the catch returns the local
            ' current time instead.
            Return origin.AddSeconds(decEpochSecs)
        Catch fx As Exception
            Return Date.Now
        End Try
    End Function

    Public Shared Function funcGetIndexOfComboboxItemWithTag2(cbX As ComboBox, strValue As String) As Object
        ' Returns 0 both when item 0 matches and when nothing matches or a cast fails. Items must
        ' be ComboboxItem, or the cast throws and is logged.
        funcGetIndexOfComboboxItemWithTag2 = 0
        Try
            Dim ii As Integer
            For ii = 0 To cbX.Items.Count - 1
                If CStr(CType(cbX.Items(ii), ComboboxItem).Tag2) = strValue Then Return ii
            Next
        Catch fx As Exception
            subLogErr(fx, "")
        End Try
    End Function

    Public Shared Function funcGetIPList() As String
        Dim strList As String = ""
        Try
            For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                ' Only Ethernet-type adapters are scanned, and Exit For keeps just the first
                ' non-loopback IPv4 address of each one. Every address is preceded by a space, so
                ' a non-empty list starts with a space.
                If adapter.NetworkInterfaceType = NetworkInterfaceType.Ethernet Then
                    Dim ipProps As IPInterfaceProperties = adapter.GetIPProperties()

                    For Each uniIPInfo As UnicastIPAddressInformation In ipProps.UnicastAddresses
                        If uniIPInfo.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                            If Not IPAddress.IsLoopback(uniIPInfo.Address) Then
                                strList = strList & " " & uniIPInfo.Address.ToString
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
        End Try
        Return strList
    End Function

    Public Shared Function funcIntegerParse(strX As String) As Integer
        funcIntegerParse = 0
        Try
            If (strX IsNot Nothing AndAlso strX.Length > 0) = True Then
                ' Only the text before the first space is converted, so "42 items" gives 42. CInt
                ' rounds fractional text, and any failure leaves the result at 0.
                funcIntegerParse = CInt(strX.Split(CChar(" "))(0))
            End If

        Catch fx As Exception
        End Try
    End Function

    Public Shared Function funcGetASCIICharCode(strX As String) As Integer
        If String.IsNullOrEmpty(strX) Then Return 1
        ' Code page 20127 is US-ASCII, where a non-ASCII first character is replaced by '?' (63).
        ' Null or empty input returns 1.
        Return Encoding.GetEncoding(20127).GetBytes(strX)(0)
    End Function

    Public Shared Function funcReplaceUserVariableInBaseMP4Path(strBaseMP4Path As String) As String
        If strBaseMP4Path.IndexOf(strP2.gstrUserVar_UserName) >= 0 Then
            'there's a user variable happening
            Dim strUserName As String = Prop.OwnerName
            If strUserName.Contains("\") Then
                strUserName = strUserName.Split(CChar("\"))(1)
            ElseIf strUserName.Contains("Administrator") Then
                strUserName = strUserName.Split(New String() {"Administrator"}, StringSplitOptions.None)(0)
            End If

            ' Concatenating with "" treats Nothing as empty, so an empty result leaves the
            ' placeholder in the path unchanged.
            If strUserName & "" <> "" Then
                strBaseMP4Path = strBaseMP4Path.Replace(strP2.gstrUserVar_UserName, strUserName)
            End If

        End If

        Return strBaseMP4Path
    End Function

    Public Shared Sub subDebugWriteLine(strX As String)
        Try
            ' Null input throws on Trim, and the empty catch swallows that error.
            If Debugger.IsAttached Then Debug.WriteLine(strX.Trim)
        Catch fx As Exception
        End Try
    End Sub

    ''' <summary>
    ''' strNetworkShare will be a \\path\
    ''' </summary>
    Public Shared Function funcGetNetworkShareFreeDiskSpaceBytes(strNetworkShare As Object) As Decimal
        Dim decFreeBytes As Decimal = 0.0D
        Try
            ' The late-bound FileSystemObject accepts a UNC share as a drive. Any failure leaves
            ' the result at 0.
            Dim fso As Object = CreateObject("Scripting.FileSystemObject")
            decFreeBytes = CDec(fso.GetDrive(strNetworkShare).AvailableSpace)
        Catch fx As Exception
        End Try
        Return decFreeBytes
    End Function

    Public Shared Function funcDoesFileHaveValidPath(strFnPX As String) As Boolean
        Try
            Dim strFullPath As String = Path.GetFullPath(strFnPX)
            ' The rooted check is made on the raw input, because GetFullPath would have silently
            ' resolved a relative path against the current directory.
            If Not Path.IsPathRooted(strFnPX) Then
                Return False
            End If

            If strFullPath.Contains("..") Then
                Return False
            End If

            Dim blnIsUncPath As Boolean = strFullPath.StartsWith("\\", StringComparison.OrdinalIgnoreCase)
            Dim strRoot As String = Path.GetPathRoot(strFullPath)
            If blnIsUncPath Then
                ' For UNC paths, the computed root must itself start with a double backslash.
                If String.IsNullOrEmpty(strRoot) OrElse Not strRoot.StartsWith("\\", StringComparison.OrdinalIgnoreCase) Then
                    Return False
                End If
            End If

            If Not strFullPath.StartsWith(strRoot, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If

            Return True
        Catch fx As Exception
            ' Invalid characters, null input or other exceptions from the Path methods all end as
            ' False.
            Return False
        End Try
    End Function

#End Region

End Class
