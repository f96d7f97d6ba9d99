Option Compare Text

Imports SynoNor.ApplicationDB
Imports SynoNor.XMLDB
Imports SynoNor.AudioConversion
Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Globalization

Partial Public Class Utils
    Implements IDisposable

    Private Shared _dvbOffsetTimeSecs As Decimal

    Private Shared _convertProcessPriority As Integer

    ''' <summary>
    ''' cbX is late-bound, so any control with Items and SelectedIndex works.
    ''' </summary>
    Public Shared Sub subSelectNearestNumericComboBoxItem(cbX As Object, strNumber As String)
        'Selects the nearest numeric item in the combo box to strNumber
        'NOTES: Under normal conditions, each item in combobox <cbx> must represent a number
        'in ascending numerical order

        If cbX.Items.Count <> 0 Then
            ' Nothing is 0 for Decimal, so before the first item the previous value counts as 0.
            Dim sngLastNumber As Decimal = Nothing
            ' Cleared so the check below can tell that nothing matched.
            cbX.SelectedIndex = -1
            For a As Integer = 0 To cbX.Items.Count - 1
                Dim strCurrentNumber As String = CStr(cbX.Items(a))
                If CDec(strCurrentNumber) = CDec(strNumber) Then
                    cbX.SelectedIndex = a
                    Exit For
                End If
                ' Picks the first item above the target when the previous one is below it: with
                ' items 10, 20, 30 and a target of 25, 30 is selected, not 20.
                If CDec(strCurrentNumber) > CDec(strNumber) Then
                    If sngLastNumber < CDec(strNumber) Then
                        cbX.SelectedIndex = a
                        Exit For
                    End If
                End If
                sngLastNumber = CDec(strCurrentNumber)
            Next
            If cbX.SelectedIndex = -1 Then
                ' A target above every item selects the last one, e.g. 40 selects 30. Non-numeric
                ' items or text make CDec throw to the caller.
                cbX.SelectedIndex = cbX.Items.Count - 1
            End If
        End If
    End Sub

    Public Shared Function funcTerminateProcessNew(intProcessID As Integer) As Boolean
        'Terminates the process with ID <intProcessID>
        'Returns True if the process was found and its termination was attempted, False otherwise

        Try
            Dim myProcess As System.Diagnostics.Process = Nothing

            Try
                myProcess = System.Diagnostics.Process.GetProcessById(intProcessID)
                'Unfortunately using Process.GetProcessById(intProcessID) could raise an exception:
                'If the process is not running, then this function throws an ArgumentException
            Catch ex As Exception
            End Try

            ' Returns False when the process is not found. Once it is found, the result is True
            ' even if every step below fails.
            If myProcess Is Nothing Then
                Exit Function
            End If
            'Terminate the process:
            Const PROCESS_TERMINATE As Integer = 1
            Const intExitCode As Integer = 0

            funcTerminateProcessNew = True
            'Try close the process in the normal way:
            Try
                ' Steps run gentlest first: a close request, a 2-second wait with messages pumped,
                ' Kill, and then TerminateProcess through a new handle as a last resort.
                myProcess.CloseMainWindow()
            Catch ex As Exception
            End Try

            subWait_DoEvents(2000)

            Try
                myProcess.Kill()
            Catch ex As Exception
            End Try

            'kill the process at the OS level if it's still running:
            Dim hProcess As Integer = 0

            Try
                hProcess = OpenProcess(PROCESS_TERMINATE, 0, intProcessID)
            Catch ex As Exception
            End Try

            If hProcess > 0 Then
                Try
                    Dim intReturn As Integer = TerminateProcess(hProcess, intExitCode)
                Catch ex As Exception
                End Try
                CloseHandle(hProcess)
            End If


        Catch ex As Exception
        End Try
    End Function

    Public Shared Sub subTerminateAllProcessesWithName(strProcessName As String)
        'Terminates the processes with the name of <strProcessName> at the OS level
        'NOTES: <strProcessName> should be specified without the .EXE extension
        Const PROCESS_TERMINATE As Integer = 1
        Const intExitCode As Integer = 0

        Try
            subLog("subTerminateAllProcessesWithName()")

            ' GetProcessesByName matches names without the extension, so ".exe" must be stripped
            ' first.
            strProcessName = funcTrimEnd(strProcessName, ".exe")

            Dim myProcessArray() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName(strProcessName)

            ' No graceful close is tried here; each matching process is ended at once.
            For Each myProcess As System.Diagnostics.Process In myProcessArray

                'kill the process at the OS level
                Dim hProcess As Integer = 0

                Try
                    hProcess = OpenProcess(PROCESS_TERMINATE, 0, myProcess.Id)
                Catch ex As Exception
                End Try

                If hProcess > 0 Then
                    Try
                        Dim intReturn As Integer = TerminateProcess(hProcess, intExitCode)
                    Catch ex As Exception
                    End Try
                    CloseHandle(hProcess)
                    ' Logged whenever a handle was obtained, whatever TerminateProcess returned.
                    Debug.Print("Terminated process : " & strProcessName & " (" & myProcess.Id & ")")
                End If

            Next

        Catch ex As Exception
        End Try

    End Sub

    Public Shared Function funcGetMacAddress() As String
        'Returns the name of the computers first connected network adaptor
        'Returns an empty string if there is no connected network adaptor
        'Note: This function requires a reference to System.Net.NetworkInformation
        funcGetMacAddress = ""
        ' Makes up to three passes, and an exception from enumeration moves on to the next pass.
        ' Returns the first adapter, in enumeration order, whose trimmed name is non-blank and
        ' passes the check below.
        For xx As Integer = 0 To 2

            Try

                Dim adapters As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
                For Each adapter As NetworkInterface In adapters
                    If Trim(adapter.Name) <> "" Then

                        Dim myMac As String = Trim(adapter.Name)

                        If funcStringReplace(myMac, "a", "") <> "" Then
                            Return myMac
                        End If
                    End If
                Next

            Catch ex As Exception
            End Try
        Next

    End Function

    Public Shared Function funcAlpha(strX As String, Optional boolTrim As Boolean = False, Optional boolReplaceSpacesWithUnderscores As Boolean = True, Optional strOtherPermittedChars As String = "") As String
        'Returns <strx> containing all of its A-Z/a-z/0-9 characters + additional characters (specified in <strOtherPermittedChars>) only
        'Note that Char "_" is a permissible character for the funcAlpha() function 

        'Notes: if <boolReplaceSpacesWithUnderscores> is True, then all spaces in the return string will be replaced with the undersore Char
        'And if <boolTrim> is True then the return string will be trimmmed

        funcAlpha = ""
        For xx As Long = 1 To Len(strX)
            Dim strChar As Char = CChar(strX.Substring(CInt(xx - 1), 1))

            Dim boolCheckChar As Boolean = True
            If strOtherPermittedChars <> "" Then
                For yy As Integer = 0 To Len(strOtherPermittedChars) - 1
                    If strChar = strOtherPermittedChars.Substring(yy, 1) Then
                        ' A character listed more than once in strOtherPermittedChars is appended
                        ' once per listing.
                        funcAlpha &= strChar
                        boolCheckChar = False
                    End If
                Next
            End If

            If boolCheckChar Then
                If strChar < "a" Or strChar > "z" Then
                    If strChar < "A" Or strChar > "Z" Then
                        If strChar < "0" Or strChar > "9" Then
                            ' "/", "_" and space are always kept, in addition to letters, digits
                            ' and strOtherPermittedChars.
                            If strChar <> "/" And strChar <> "_" And strChar <> " " Then Continue For
                        End If
                    End If
                End If
                funcAlpha &= strChar
            End If
        Next
        If funcAlpha <> "" Then
            ' Trimming runs before the space replacement, so outer spaces are dropped instead of
            ' becoming underscores.
            If boolTrim Then funcAlpha = Trim(funcAlpha)
            If boolReplaceSpacesWithUnderscores Then
                funcAlpha = funcStringReplace(funcAlpha, " ", "_")
            End If
        End If
    End Function

    Public Shared Function funcCheckMacAddress(strMacAddress As String) As Boolean
        'Returns True if <strMacAddress> matches the name of any network adaptor on the computer
        'Returns False if there is no matching adaptor
        'Note: This function requires a reference to System.Net.NetworkInformation

        Try

            Dim adapters As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()

            For Each adapter As NetworkInterface In adapters
                If Trim(adapter.Name) <> "" Then

                    ' Case is ignored and surrounding blanks are trimmed on both sides. Any
                    ' exception gives False.
                    If Trim(LCase(adapter.Name)) = Trim(LCase(strMacAddress)) Then Return True

                End If
            Next

        Catch ex As Exception
        End Try

    End Function

    Public Shared Sub subWait_DoEvents(intMillisecs As Double)
        'Suspends program execution for <intMillisecs> milliseconds
        'Posts all events in the client application's Windows (MShform window) event queue - that is, the application's events continue to be processed during the pause

        Try
            ' FileTime counts 100-nanosecond ticks, hence the factor of 10000 per millisecond:
            ' 2000 ms waits for 20,000,000 ticks.
            Dim StopTime As Long = Now.ToFileTime
            Do
                ' DoEvents keeps the UI responsive but also runs queued handlers during the wait,
                ' so callers can be re-entered before this returns.
                Application.DoEvents()
            Loop Until Now.ToFileTime - StopTime >= intMillisecs * 10000
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub subRegSvr32(strDLL_or_AX_FnP As String)
        'Registers the DLL or ActiveX component '<strDLL_or_AX_FnP> by running regsvr32.exe at the OS level
        'If <strDLL_or_AX_FnP> is already registered, then this function will re-register it

        Try

            subLog(strDLL_or_AX_FnP)

            ' The path is wrapped in quotes on the command line, so a path that itself contains a
            ' quote is refused rather than split.
            If InStr(strDLL_or_AX_FnP, """") > 0 Then Exit Sub

            ' /s suppresses regsvr32's dialogs, and Wait=True blocks until it exits, so
            ' registration finishes before this returns.
            Dim lngRtn As Integer = Shell("Regsvr32 /s """ & strDLL_or_AX_FnP & """", AppWinStyle.Hide, True)

            'store debug info
            subLog("Regsvr32 /s """ & strDLL_or_AX_FnP & """")

        Catch ex As Exception
        End Try

    End Sub

    Public Shared Function funcBitmap_ConstrainProportions(bmpSource As Bitmap, strMaxWidth As String, strMaxHeight As String, Optional boolStretchToFit As Boolean = False, Optional boolSizeToMaxAndCentreImage As Boolean = False) As Bitmap
        'Constrains the <bmpSource> to <strMaxWidth> x <strMaxHeight>, stretching <bmpSource> to fit if <boolStretchToFit> = True
        'If <boolSizeToMaxAndCentreImage> is True then sizes <bmpSource> to <strMaxWidth> x <strMaxHeight> and Then centers the <bmpSource> within the bitmap

        If bmpSource Is Nothing Then Return Nothing

        If boolStretchToFit Then boolSizeToMaxAndCentreImage = True
        Dim intMaxHeight As Integer = CInt(strMaxHeight)
        Dim intMaxWidth As Integer = CInt(strMaxWidth)
        Dim intHeight As Integer = bmpSource.Height
        Dim intWidth As Integer = bmpSource.Width

        If boolStretchToFit = False Then
            If intWidth <= intMaxWidth And intHeight <= intMaxHeight And Not boolSizeToMaxAndCentreImage Then
                ' The source itself is returned here, not a copy, so a caller must not dispose the
                ' source while still using the result. Otherwise a new bitmap is returned and the
                ' source is left undisposed.
                Return bmpSource 'Source image size is acceptable unchanged

            Else
                If bmpSource.Width > intMaxWidth Then
                    Dim NewWidth, NewHeight As Integer
                    ' The width limit is applied first: 1000x333 into 500x500 gives height 500 *
                    ' 0.333 + 0.5 = 167, so the result is 500x167.
                    NewHeight = CInt(intMaxWidth * (CDbl(intHeight) / CDbl(intWidth)) + 0.5)
                    NewWidth = intMaxWidth
                    'Keeps the aspect ratio of the original
                    intHeight = NewHeight
                    intWidth = NewWidth
                End If
                ' This uses the size already reduced above, so an image still too tall after width
                ' scaling is shrunk again and both limits hold.
                If intHeight > intMaxHeight Then
                    Dim NewWidth, NewHeight As Integer
                    NewHeight = intMaxHeight
                    NewWidth = CInt(intMaxHeight * (CDbl(intWidth) / CDbl(intHeight)))
                    'Keeps the aspect ratio of the original
                    intHeight = NewHeight
                    intWidth = NewWidth
                End If
            End If

        Else 'intStretchToFit = True
            intHeight = intMaxHeight
            intWidth = intMaxWidth
        End If

        ' An exact fit takes the centring branch, where both offsets are zero.
        If intHeight = intMaxHeight And intWidth = intMaxWidth Then boolSizeToMaxAndCentreImage = True

        'Copy the image to a new bitmap, centered if required:
        Dim bmpReturn As Bitmap
        If boolSizeToMaxAndCentreImage = False Then
            bmpReturn = New Bitmap(intWidth, intHeight)

            Using cnv As Graphics = Graphics.FromImage(bmpReturn)
                cnv.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                cnv.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
                cnv.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality

                Dim myRectangle As Rectangle
                myRectangle = New Rectangle(0, 0, intWidth, intHeight)

                cnv.DrawImage(bmpSource, myRectangle)

            End Using
        Else
            bmpReturn = New Bitmap(intMaxWidth, intMaxHeight)

            Dim intAddLeft As Integer = 0
            Dim intAddTop As Integer = 0
            ' After scaling one side equals its maximum; an image already within both limits
            ' gets an offset on each axis. For 500x167 in 500x500, top = 333 / 2 = 166.5, which
            ' CInt rounds to even, giving 166.
            If intWidth < intMaxWidth Then
                intAddLeft = CInt(((intMaxWidth - intWidth)) / 2)
            End If
            If intHeight < intMaxHeight Then
                intAddTop = CInt(((intMaxHeight - intHeight)) / 2)
            End If

            Using cnv As Graphics = Graphics.FromImage(bmpReturn)
                cnv.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                cnv.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality

                Dim myRectangle As Rectangle
                myRectangle = New Rectangle(intAddLeft, intAddTop, intWidth, intHeight) 'Left, Top, Width, Height

                cnv.DrawImage(bmpSource, myRectangle)

            End Using
        End If

        Return bmpReturn
    End Function

    Public Shared Function funcBitmapFromBase64ASCII(strBase64 As String) As Bitmap
        'Returns a System.Drawing.Bitmap object from the Base64 ASCII <strBase64>

        Dim bytes As Byte() = Convert.FromBase64String(strBase64)
        ' GDI+ needs the source stream to stay open for the lifetime of an image loaded from it,
        ' so the stream is left undisposed. Invalid Base64 throws FormatException to the caller.
        Dim ms As New MemoryStream(bytes)
        Return Image.FromStream(ms)
    End Function

    Public Shared Function funcRemoveDoubleLeftSlashes(strFnP As String)
        'Corrects malformed URLs to contain single forward slashes only

        strFnP = funcStringReplace(strFnP, "//", "/")
        If strFnP.StartsWith("/") Then strFnP = "/" & strFnP

        Return strFnP

    End Function

    Public Shared Function funcByteArrayToBitmap(byteX As Byte()) As Bitmap
        'Returns a :System.Drawing.Bitmap object from the byte array byteX
        'Returns NULL if no valid bitmap object can be made

        funcByteArrayToBitmap = Nothing
        ' The stream is created outside the Try, so a Nothing array throws to the caller instead
        ' of returning Nothing.
        Dim ms As New MemoryStream(byteX)
        Try

            funcByteArrayToBitmap = Image.FromStream(ms)

        Catch ex As Exception
        End Try

    End Function

    Public Shared Function funcBitmapFromByteArray(byteX As Byte()) As Bitmap
        Return funcByteArrayToBitmap(byteX)
    End Function

    Public Shared Sub subConstrainImageProportions(ByRef bmpSource As Bitmap, rectMaxSize As System.Drawing.Point, Optional boolStretchToFit As Boolean = False)
        'Constrains the Bitmap <bmpSource> to fit within <rectMaxSize> (a Rectangle object or a Point object whose X and Y coordinates define the maximum height and width of the Bitmap object)
        'If <boolStretchToFit> = True, then the Bitmap is stretched to fit

        Dim strMaxWidth As String = Trim(CStr(rectMaxSize.X))
        Dim strMaxHeight As String = Trim(CStr(rectMaxSize.Y))

        Dim intHeight As Integer = bmpSource.Height
        Dim intWidth As Integer = bmpSource.Width

        If boolStretchToFit = False Then
            If intWidth <= Val(strMaxHeight) And intHeight <= Val(strMaxWidth) Then
                Exit Sub

            Else
                If bmpSource.Width > Val(strMaxHeight) Then
                    Dim NewWidth, NewHeight As Integer
                    NewHeight = CInt(Val(strMaxHeight) * (CDbl(intHeight) / CDbl(intWidth)) + 0.5)
                    NewWidth = CInt(strMaxHeight)
                    intHeight = NewHeight
                    intWidth = NewWidth
                End If
                If intHeight > Val(strMaxWidth) Then
                    Dim NewWidth, NewHeight As Integer
                    NewHeight = CInt(strMaxWidth)
                    NewWidth = CInt(Val(strMaxWidth) * (CDbl(intWidth) / CDbl(intHeight)))
                    intHeight = NewHeight
                    intWidth = NewWidth
                End If
            End If

        Else 'intStretchToFit = True
            intHeight = CInt(strMaxWidth)
            intWidth = CInt(strMaxHeight)
        End If

        ' The Bitmap constructor rejects a size below 1, so such a limit leaves bmpSource
        ' unchanged.
        If intWidth < 1 Or intHeight < 1 Then Exit Sub

        'Copy the image to a new bitmap of the new size:
        Dim bmpReturn As Bitmap = New Bitmap(intWidth, intHeight)
        Using cnv As Graphics = Graphics.FromImage(bmpReturn)
            cnv.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            cnv.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality

            Dim myRectangle As New Rectangle

            myRectangle = New Rectangle(0, 0, intWidth, intHeight) 'Left, Top, Width, Height

            cnv.DrawImage(bmpSource, myRectangle)

        End Using

        ' The caller's variable now points to the new bitmap. The old one is not disposed here.
        bmpSource = bmpReturn

    End Sub

    Public Shared Function funcBitmapToByteArray2(bmpX As Bitmap) As Byte()
        'Suitable only for uncompressed image formats (RGB), metadata will be lost
        'N.B. Will change the pixel format of <bmpX> to 32bppRgb (i.e. 4-bytes per pixel - red, green, blue, and an unused byte for alignment)
        Try
            Dim bmpDAT As Imaging.BitmapData = bmpX.LockBits(New Rectangle(New Point, bmpX.Size), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppRgb)
            ' At 32bpp each row is Width * 4 bytes, e.g. 640x480 gives 2560 * 480 = 1,228,800
            ' bytes.
            Dim dataSizeInBytes As Integer = bmpDAT.Stride * bmpX.Height
            Dim bytes(dataSizeInBytes - 1) As Byte
            Dim ptr As IntPtr = bmpDAT.Scan0
            System.Runtime.InteropServices.Marshal.Copy(ptr, bytes, 0, dataSizeInBytes)
            bmpX.UnlockBits(bmpDAT)
            Return bytes
        Catch ex As Exception
            subLogErr(ex)
            Return funcBitmapToByteArray(bmpX)
        End Try
    End Function

    Public Shared Function funcBitmapToByteArray3(bmpX As Bitmap) As Byte()
        'Suitable for compressed image formats, metadata preserved
        Try
            Dim imageStream As New MemoryStream()
            ' JPEG is lossy, so the pixels are re-compressed on every call.
            bmpX.Save(imageStream, Imaging.ImageFormat.Jpeg)
            Dim ms As Byte() = imageStream.ToArray()
            ' The caller's bitmap is disposed on success, so it cannot be used after this call. On
            ' failure it is left intact and Nothing is returned.
            bmpX.Dispose()
            imageStream.Close()

            Return ms

        Catch ex As Exception
            subLogErr(ex)
            Return Nothing
        End Try
    End Function

    Public Shared Function funcAppendToFileName(strFnP As String, strAppend As String) As String
        funcAppendToFileName = ""
        Try
            ' Inserts strAppend before the file name, e.g. "C:\a\b.txt" with "x_" becomes
            ' "C:\a\x_b.txt".
            funcAppendToFileName = funcStringReplace(strFnP, Path.GetFileName(strFnP), "") & strAppend & Path.GetFileName(strFnP)

        Catch ex As Exception
        End Try

    End Function

    Public Shared Function funcHexToInt64(strHex As String) As Long
        funcHexToInt64 = 0
        Try
            ' AllowHexSpecifier takes bare digits with no "0x" prefix. Sixteen digits with the top
            ' bit set give a negative value, e.g. "FFFFFFFFFFFFFFFF" is -1. Bad or empty input
            ' returns 0, the same as "0".
            funcHexToInt64 = Int64.Parse(strHex, NumberStyles.AllowHexSpecifier)

        Catch ex As Exception
        End Try
    End Function

    Public Shared Sub subSendCtrlC(intProcessID As Integer)
        'Sends a Ctrl+C keyboard combination to the console session process ':intProcessID (to stop e.g. MPC-HC from playing a video)

        Const CTRL_C_EVENT As Integer = 0

        ' The second argument is a process group ID, and the result is ignored. The signal only
        ' reaches processes sharing this console.
        Dim intSuccess As Integer = GenerateConsoleCtrlEvent(CTRL_C_EVENT, intProcessID)

    End Sub

    Public Shared Function funcIsDllRegistered(strDLLName As String) As Boolean
        'Returns TRUE if the Dll <strDLLName> is registered
        Dim hMod As Integer = LoadLibrary(strDLLName)
        ' Success means LoadLibrary could load the DLL, which also runs its initialisation, before
        ' it is freed at once.
        If hMod > 0 Then
            Dim tmp As Integer = FreeLibrary(hMod)
            funcIsDllRegistered = True
        End If
    End Function

    Public Shared Function funcIsMainconceptAC3EncoderInstalled() As Boolean
        'Returns True if the MainconceptAC3Encoder ACM from MAINCONCEPT is registered
        funcIsMainconceptAC3EncoderInstalled = False

        Try
            If LCase(System.IO.Directory.GetCurrentDirectory) = "" Then
                Return False
            End If

            'intAcmStreamOpen isn't called when we're running the installer from within the context of the CAB file - so we need to check the registry instead
            Dim myRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine

            Dim acmfilters As Microsoft.Win32.RegistryKey = myRegKey.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\drivers.desc")
            If acmfilters IsNot Nothing AndAlso acmfilters.GetValueNames().Any(Function(strName) LCase(CStr(acmfilters.GetValue(strName))).Contains("mainconcept")) Then
                funcIsMainconceptAC3EncoderInstalled = True
            End If

            subReleaseObject(acmfilters)
            subReleaseObject(myRegKey)

        Catch ex As Exception
        End Try

    End Function

    Public Shared Function funcIsFlashMediaLiveEncoderInstalled(Optional ByRef strErr As String = "") As Boolean
        'Returns True if Flash Media Live Encoder is installed
        funcIsFlashMediaLiveEncoderInstalled = False
        Try
            Dim myRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            If myRegKey Is Nothing Then
                Debug.Print("\HKEY_CURRENT_USER not found - trace fault")
                strErr = "\HKEY_CURRENT_USER not found - trace fault"
                Exit Function
            End If
            ' Only HKEY_CURRENT_USER is checked, so an install recorded for another user is not
            ' seen. strErr is set only on failure.
            Dim RegKey2 As Microsoft.Win32.RegistryKey = myRegKey.OpenSubKey("SOFTWARE\Adobe\Flash Media Live Encoder")
            If RegKey2 IsNot Nothing Then

                funcIsFlashMediaLiveEncoderInstalled = True

                subReleaseObject(RegKey2)

            End If

            subReleaseObject(myRegKey)

        Catch ex As Exception
            strErr = funcFormatException(ex.ToString)
        End Try
    End Function

    Public Shared Function funcIsAlphaNumeric(strX As String) As Boolean
        'Returns TRUE if <strX> contains A-Z/a-z/0-9/underscore/space characters only
        If strX = "" Then
            funcIsAlphaNumeric = False
            Exit Function
        End If
        Dim a As Integer
        For a = 0 To Len(strX) - 1
            Dim strChar As String = strX.Substring(a, 1)
            If Not (strChar >= "a" And strChar <= "z" Or strChar >= "A" And strChar <= "Z" Or strChar >= "0" And strChar <= "9" Or strChar = "_" Or strChar = " ") Then Exit For
        Next
        ' VB leaves a For counter one past the end only when the loop completes, so a = Len(strX)
        ' means no Exit For happened and every character passed.
        If a = Len(strX) Then
            Return True
        End If
    End Function

    Public Shared Property propDVBOffsetTimeSecs As Decimal
        Get
            Return _dvbOffsetTimeSecs
        End Get
        Set(value As Decimal)
            _dvbOffsetTimeSecs = value
        End Set
    End Property

    Public Shared Function funcBoolToBit(boolX As Boolean)
        ' Convert.ToInt32 maps True to 1, where CInt would give -1, so the result is 1 or 0.
        Return Math.Abs(Convert.ToInt32(boolX))
    End Function

    Public Shared Property propConvertProcessPriority() As Int32
        'This Property is used to set or retreive the new process priority that <funcConvert> should set. Each new instance of <funcConvert> will set the process priority to the value of this Property
        'This ensures that newly created instances of funcConvert will use the same priority as the first instance of funcConvert
        Get
            ' 0 means no priority has been set. The value is shared by every caller in the
            ' process.
            If _convertProcessPriority = 0 Then
                Return 0 'The convert proccess priority has not been set, so we don't need to change it
            Else
                Return _convertProcessPriority
            End If
        End Get
        Set(ByVal intPriority As Int32)
            _convertProcessPriority = intPriority
        End Set
    End Property

    Public Shared Function funcTrimStart(strString As String, strTrim As String, Optional boolCaseSensitive As Boolean = False) As String
        'Returns <strString> trimming <strTrim> from the beginning of the string.
        'If <boolCaseSensitive> is True, then the function will trim <strTrim> from strString if it begins with the exact of case <strTrim>
        'If <boolCaseSensitive> is False, then the function will trim <strTrim> from strString if it begins with <strTrim> or lcase(strTrim)
        Try
            ' Empty or Nothing input is returned unchanged.
            If strString <> "" Then
                If boolCaseSensitive = False Then
                    If LCase(strString).StartsWith(LCase(strTrim)) Then
                        Return strString.Substring(Len(strTrim))
                    End If
                End If
                If boolCaseSensitive Then
                    If strString.StartsWith(strTrim) Then
                        Return strString.Substring(Len(strTrim))
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return strString
    End Function

    Public Shared Sub subAppendToTextFile2(strFnP As String, strText As String)
        'Appends <strText> to the contents of the text file <strFnP> if the source file exists. If the source file doesn't exist yet then it is created

        Try
            ' All callers share the one file number in gintDebugFileNum, so this must not run on
            ' two threads at once. Print writes no line terminator, so strText must carry its own.
            FileOpen(gintDebugFileNum, strFnP, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)

            Print(gintDebugFileNum, strText)
            FileClose(gintDebugFileNum)

        Catch ex As Exception
            ' FileClose with no arguments closes every file this assembly opened with FileOpen,
            ' not only this one.
            FileClose()
        End Try

    End Sub

    Public Shared Function funcGetMyChecksum() As String
        'Returns the checksum of this running application
        Return funcGetChecksum(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Shared Function funcGetChecksum(strFnP As String) As String
        'Returns the checksum + filelen of the specified file

        If Not funcFileExists(strFnP) Then Return ""
        Dim myBytes() As Byte

        Dim myFile As New FileStream(strFnP, FileMode.Open, FileAccess.Read, FileShare.Read)
        myBytes = New MD5CryptoServiceProvider().ComputeHash(myFile)
        myFile.Close()
        ' Str puts a leading space before a positive number, hence the Trim. The result is Base64
        ' text with "/" removed, followed directly by the decimal file length, e.g. "...==1234".
        Return funcStringReplace(Convert.ToBase64String(myBytes), "/", String.Empty) & Trim(Str(FileLen(strFnP)))

    End Function

    Public Shared Property propWebsiteVersion As String
        'Setting this property to a specific website <version> + adding <strServerURLBase> & "version" as a string to the end of strURL
        'allows us to e.g. force PWG to load "Resources/version1.1_Core.js" instead of the usual
        'version 'Resources/version.1.0_Core.js'
        '(This behaviour has to be specifically enabled on the webserver by e.g. amending the default webserver.config of IIS) 
        Get

            ' An empty or Nothing value reads back as "version", so this property never returns an
            ' empty string.
            If _blankTextB = "" Then
                _blankTextB = "version"
            End If

            Return _blankTextB

        End Get
        Set(value As String)
            _blankTextB = value
        End Set
    End Property

    Public Shared Sub subDoSynchronousURLRequest(strURL As String)
        'Makes a synchronous URL request to <strURL> on a background thread
        'e.g. to log that PWG has been loaded

        Try
            Dim ourThreadStart As New ParameterizedThreadStart(Sub(objURL) funcDownloadHTMLSource(CStr(objURL)))
            Dim runThread As New Thread(ourThreadStart)
            ' A background thread does not keep the process alive, so a request still running at
            ' exit is dropped. The caller returns at once and never sees the outcome.
            runThread.IsBackground = True
            runThread.Start(strURL)
        Catch ex As Exception
        End Try
    End Sub

End Class
