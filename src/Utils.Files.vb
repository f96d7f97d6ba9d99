' Shared helpers for downloading web pages as text, building and normalising paths, copying,
' comparing, sizing and deleting files and folders, detecting text encodings, and small string,
' date and bitmap conversions. Many methods catch exceptions themselves and report failure through
' an empty string, zero, Nothing or a returned message instead of throwing, so callers must test
' those values. The copy loop works with the UI through the shared flag globBoolCancelCopy and
' periodic DoEvents calls. The directory delete runs several file-system steps in a fixed order.
' Option Compare Text makes this file's = and <> string comparisons case-insensitive, while String
' methods such as Replace and StartsWith keep their own rules.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO.Path
Imports System.io
Imports System.net
Imports System.drawing
Imports SynoNor.NativeMethods

Partial Public Class Utils
	Implements IDisposable

	''' <summary>
	''' Fetches the body at strURL and decodes it to a string. An empty result can mean failure or
	''' an empty body. Only failure writes strError and success leaves it untouched, so callers
	''' should clear it before the call and test it afterwards.
	''' </summary>
	Public Shared Function funcDownloadHTMLSource(ByVal strURL As String, Optional ByRef strError As String = "", Optional ByVal intTimeoutMS As Integer = 60000, Optional ByVal boolLogTheURL As Boolean = True) As String
		Dim strResult As String = ""
		Try

			' Addresses containing "monitor.txt" are never logged, nor any when boolLogTheURL is False.
			If boolLogTheURL AndAlso Not strURL.Contains("monitor.txt") Then
				subLog(strURL)
			End If

			' This setting applies to the whole process, not only this request, so every later
			' ServicePointManager-based connection is limited to TLS 1.2 as well.
			System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

			Dim WebReq As System.Net.HttpWebRequest
			WebReq = System.Net.WebRequest.Create(strURL)

			' Timeout covers getting the response and ReadWriteTimeout covers each read of the
			' body, so a slow but steady download can run longer than intTimeoutMS in total.
			WebReq.Timeout = intTimeoutMS
			WebReq.ReadWriteTimeout = intTimeoutMS
			WebReq.Proxy = WebRequest.DefaultWebProxy
			WebReq.UserAgent = "PlssonlineHTTPHandler"

			Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
			Using WebResp As System.Net.HttpWebResponse = WebReq.GetResponse()

				Using objStream As System.IO.Stream = WebResp.GetResponseStream()

					Dim buffer As Byte() = New [Byte](4096 - 1) {}
					Dim bytesRead As Integer

					Dim totalbytesRead As Long = 0

					' The body is copied in 4096-byte chunks with a 4 ms pause per chunk; a 1 MB
					' page needs 256 reads and so spends about one second sleeping.
					Do
						System.Threading.Thread.Sleep(4)

						bytesRead = objStream.Read(buffer, 0, 4096)

						totalbytesRead += bytesRead

						If bytesRead > 0 Then
							ms.Write(buffer, 0, bytesRead)
						End If

					Loop While bytesRead > 0

					' Rewinds so the reader starts at the first downloaded byte. StreamReader
					' decodes as UTF-8 unless the body starts with a byte-order mark for another
					' encoding.
					ms.Position = 0

					strResult = New System.IO.StreamReader(ms).ReadToEnd()

				End Using

				WebResp.Close()

			End Using

			Return strResult

		Catch ex As Exception
			strError = ex.Message
			Return ""
		End Try

	End Function
	''' <summary>
	''' Returns a fully qualified path/dir combination (no need for the calling code to bother about trailing \ or not).
	''' </summary>
	''' <param name="strBaseDirectory"></param>
	''' <param name="strFileOrAnotherDirectory"></param>
	''' <param name="strAndAnother1"></param>
	''' <param name="strAndAnother2"></param>
	''' <param name="strAndAnother3"></param>
	''' <param name="strAndAnother4"></param>
	''' <param name="strAndAnother5"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function funcCombinePath(ByVal strBaseDirectory As String, ByVal strFileOrAnotherDirectory As String, Optional ByVal strAndAnother1 As String = "", Optional ByVal strAndAnother2 As String = "", Optional ByVal strAndAnother3 As String = "", Optional ByVal strAndAnother4 As String = "", Optional ByVal strAndAnother5 As String = "") As String
		strBaseDirectory = CStr(nvl(strBaseDirectory, String.Empty).Replace(DirectorySeparatorChar, "\"))
		strFileOrAnotherDirectory = CStr(nvl(strFileOrAnotherDirectory, String.Empty).Replace(DirectorySeparatorChar, "\"))
		strAndAnother1 = CStr(nvl(strAndAnother1, String.Empty).Replace(DirectorySeparatorChar, "\"))
		strAndAnother2 = CStr(nvl(strAndAnother2, String.Empty).Replace(DirectorySeparatorChar, "\"))
		strAndAnother3 = CStr(nvl(strAndAnother3, String.Empty).Replace(DirectorySeparatorChar, "\"))
		strAndAnother4 = CStr(nvl(strAndAnother4, String.Empty).Replace(DirectorySeparatorChar, "\"))
		strAndAnother5 = CStr(nvl(strAndAnother5, String.Empty).Replace(DirectorySeparatorChar, "\"))

		If Not strBaseDirectory.EndsWith("\") Then strBaseDirectory &= "\"
		Dim strResult As String = strBaseDirectory
		Dim arrPaths As ArrayList = New ArrayList()
		Dim int0 As Integer = arrPaths.Add(strFileOrAnotherDirectory)
		Dim int1 As Integer = arrPaths.Add(strAndAnother1)
		Dim int2 As Integer = arrPaths.Add(strAndAnother2)
		Dim int3 As Integer = arrPaths.Add(strAndAnother3)
		Dim int4 As Integer = arrPaths.Add(strAndAnother4)
		Dim int5 As Integer = arrPaths.Add(strAndAnother5)
		For Each strPathPart As String In arrPaths
			strResult &= nvl(strPathPart, "").TrimStart("\") & IIf(nvl(strPathPart, "").EndsWith("\"), "", "\")
		Next

		strResult = strResult.TrimEnd("\"c)

		strResult = strResult.Replace("\", DirectorySeparatorChar.ToString())

		Return strResult


	End Function
	'Also PathCombine of course :)
	Public Shared Function funcPathCombine(ByVal strBaseDirectory As String, ByVal strFileOrAnotherDirectory As String, Optional ByVal strAndAnother1 As String = "", Optional ByVal strAndAnother2 As String = "", Optional ByVal strAndAnother3 As String = "", Optional ByVal strAndAnother4 As String = "", Optional ByVal strAndAnother5 As String = "") As String
		Return funcCombinePath(strBaseDirectory, strFileOrAnotherDirectory, strAndAnother1, strAndAnother2, strAndAnother3, strAndAnother4, strAndAnother5)
	End Function
	''' <summary>
	''' Any creation error is swallowed, so callers that need the folder must check Directory.Exists
	''' afterwards.
	''' </summary>
	Public Shared Sub subCreateDirectory(ByVal strDir As String)
		If Not Directory.Exists(strDir) Then
			Try
				Dim d As DirectoryInfo = Directory.CreateDirectory(strDir)
			Catch ex As Exception
			End Try
		End If
	End Sub
	''' <summary>
	''' Sums FileInfo.Length over the top folder or the whole tree. Any exception, such as an
	''' unreadable subfolder during the recursive listing, makes the result 0 rather than a partial
	''' total.
	''' </summary>
	Public Shared Function funcGetDirectorySize(ByVal strPath As String, ByVal boolRecurse As Boolean) As Long
		Try
			Dim lngDirSize As Long = 0
			Dim d As DirectoryInfo = New DirectoryInfo(strPath)
			Dim fichiers() As FileInfo
			If boolRecurse Then
				fichiers = d.GetFiles("*", SearchOption.AllDirectories)
			Else
				fichiers = d.GetFiles("*", SearchOption.TopDirectoryOnly)
			End If
			For Each f As FileInfo In fichiers
				lngDirSize += f.Length
			Next
			Return lngDirSize
		Catch ex As Exception
			Return 0
		End Try
	End Function
	''' <summary>
	''' Reads and writes the shared field _blankTextC, so every caller in the process sees the same
	''' value.
	''' </summary>
	Public Shared Property propWebsiteNetworkLocation() As String
		Get
			Return _blankTextC
		End Get
		Set(value As String)
			_blankTextC = value
		End Set
	End Property
	''' <summary>
	''' Copies file naively from B to A with no checks regarding differences between file date or size or hash etc
	''' </summary>
	''' <param name="strSourceFnP"></param>
	''' <param name="strDestinationFnP"></param>
	''' <param name="lblProgress"></param>
	''' <param name="strLblProgressPrefix"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function funcFileCopy(ByVal strSourceFnP As String, ByVal strDestinationFnP As String, Optional ByRef lblProgress As Label = Nothing, Optional ByVal strLblProgressPrefix As String = "", Optional ByVal strLblProgressSuffix As String = "") As String
		globBoolCancelCopy = False
		Dim strResult As String = ""
		Try
            'If the destination file already exists, we delete it first:
            If File.Exists(strDestinationFnP) Then
                Try
                    File.Delete(strDestinationFnP)
                Catch ex As Exception
                End Try
            End If
            'Now we copy the file and make sure we can give a visual indication of percentage finished
            If strLblProgressPrefix <> "" Then
                If Not strLblProgressPrefix.EndsWith(" ") Then strLblProgressPrefix &= " "
            End If

            If strLblProgressSuffix <> "" Then
                If Not strLblProgressSuffix.StartsWith(" ") Then strLblProgressSuffix = " " & strLblProgressSuffix
            End If

            'Open a file stream for the source file and one for the destination file:
            Dim intChunk As Integer = 4096
            ' The source is opened read-only. FileMode.Create truncates any destination file that
            ' the delete above could not remove.
            Using sourceStream As System.IO.FileStream = New System.IO.FileStream(strSourceFnP, System.IO.FileMode.Open, System.IO.FileAccess.Read)
			Using destinationStream As System.IO.FileStream = New System.IO.FileStream(strDestinationFnP, System.IO.FileMode.Create, System.IO.FileAccess.Write)

			' VB array bounds are upper indexes, so this buffer holds intChunk + 1 = 4097 bytes
			' per read.
			Dim buffer As Byte() = New [Byte](intChunk) {}
            Dim dtmUIUpdateProgress As DateTime = Date.Now
			Dim totalbytesRead As Long = 0
			Dim bytesRead As Integer = 0

			Do
                ' The percentage is computed before each read, so it reflects the chunks already
                ' copied. For example, 1,048,576 of 4,194,304 bytes shows "25.00" between prefix
                ' and suffix, and the final pass, which reads 0 bytes, shows "100.00". Zero-length
                ' sources skip the update, which avoids dividing by zero.
                If Not lblProgress Is Nothing AndAlso sourceStream.Length > 0 Then fUIUpdate.subUIUpdatePrepSetText(lblProgress, strLblProgressPrefix & CType(totalbytesRead / sourceStream.Length * 100, Decimal).ToString("0.00") & "" & strLblProgressSuffix)

                bytesRead = sourceStream.Read(buffer, 0, buffer.Length)
				destinationStream.Write(buffer, 0, bytesRead)
				totalbytesRead += bytesRead

				Dim elapsed As TimeSpan = Date.Now - dtmUIUpdateProgress
                ' Messages are pumped at most every three seconds. This keeps the window
                ' responsive and lets a Cancel click set globBoolCancelCopy between chunks.
                If elapsed.TotalSeconds > 3 Then
                    dtmUIUpdateProgress = Date.Now
                    Application.DoEvents()
                End If

            Loop While bytesRead > 0 AndAlso Not globBoolCancelCopy

            destinationStream.Close()
			sourceStream.Close()
			End Using
			End Using

			' A failure of the cleanup delete is ignored, and the cancelled copy still returns "".
			If globBoolCancelCopy Then
				' We first close destinationStream
				' and only then we delete the file that was only partially copied.
				subWait(1000)
                Try
                    File.Delete(strDestinationFnP)
                Catch ex As Exception
                End Try

            End If

		Catch ex As Exception
			strResult = ex.Message
		End Try
		Return strResult
	End Function

	Public Sub subOpenDR(ByVal strSQL As String)

	End Sub
	''' <summary>
	''' Returns English for the record age determined by the supplied DateTime (i.e. dtX, date mostly)
	''' </summary>
	''' <param name="dtX"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function funcDateTimeToRecordAge(ByVal dtX As Date, Optional ByVal boolBeAccutateIfToday As Boolean = False) As String
		Dim compvalue As DateInterval
		compvalue = DateInterval.Day

		' Counts whole calendar days between dtX and now, ignoring the time of day, so a record
		' from 23:59 yesterday already counts as 1 day at 00:01 today.
		Dim lngRecordAge As Long = DateDiff(compvalue, dtX.Date, Date.Now.Date, FirstDayOfWeek.Monday)
		If lngRecordAge = 0 Then
            Dim sp As TimeSpan = Date.Now - dtX
            ' With boolBeAccutateIfToday, same-day records give truncated minutes under an hour
            ' (90 seconds gives "1 minute ago") and whole hours otherwise (5.8 hours gives "5
            ' hours ago").
            If boolBeAccutateIfToday Then
                If sp.TotalMinutes < 60 Then
                    Return CStr(Math.Truncate(CDec(sp.TotalMinutes))) & " minute" & IIf(Math.Truncate(CDec(sp.TotalMinutes)) <> 1, "s", "") & " ago"
                ElseIf sp.TotalHours < 24 Then
                    Return CStr(Math.Truncate(sp.TotalHours)) & " hour" & IIf((Math.Truncate(sp.TotalHours) = 1) = False, "s", "") & " ago"
                Else
                    Return CStr(Math.Truncate(sp.TotalDays)) & " day" & IIf((Math.Truncate(sp.TotalHours) = 1) = False, "s", "") & " ago"
                End If
            Else
                Return "today"
            End If

		ElseIf lngRecordAge = 1 Then
			Return "yesterday"

		ElseIf lngRecordAge < 7 Then
			Return CStr(lngRecordAge) & " days ago"

		ElseIf lngRecordAge < 31 Then
			' Every age from 7 to 30 days reads "this month", regardless of the calendar month.
			Return "this month"

		ElseIf lngRecordAge <= 90 Then
            ' Ages from 31 to 90 days are shown in truncated weeks: 45 days gives 45 / 7 = 6.43,
            ' shown as "6 weeks ago".
            Return CStr(Math.Truncate(lngRecordAge / 7)) & " weeks ago"

		ElseIf Math.Truncate(lngRecordAge / 30.5) = 1 Then

			Return CStr(DateDiff(DateInterval.Month, dtX, Date.Now)) & " last month"

		Else
            ' Longer ages use 30.4-day months, truncated: 100 days gives 3.29, shown as "3 months
            ' ago".
            Return CStr(Math.Truncate(lngRecordAge / 30.4)) & " month" & IIf(Math.Truncate(lngRecordAge / 30.4) > 1, "s", "") & " ago"
        End If


	End Function
	Public Shared ReadOnly Property RadGreen() As String
		Get
			Return "#00ff00"
		End Get
	End Property
	''' <summary>
	''' Finds the first "&lt;strNode&gt;" start tag and the next matching end tag after it, both
	''' case-insensitively, and returns the text between them. Tags with attributes or spaces inside
	''' the brackets do not match. A missing tag or any error returns "".
	''' </summary>
	Public Shared Function funcGetXMLNodeValue(ByVal strXML As String, ByVal strNode As String)

		Dim strResult As String = ""

		Try
			Dim elementStart As Integer = funcInstr(LCase(strXML), "<" & LCase(strNode) & ">")

			If elementStart > 0 Then

				Dim elementEnd As Integer = funcInstr(LCase(strXML), "</" & LCase(strNode) & ">", elementStart)

				If elementEnd > 0 Then
					Return funcMidStr(strXML, (elementStart + Len(strNode) + 2), (elementEnd - elementStart - Len(strNode) - 3))
				End If

			End If
		Catch ex As Exception
		End Try
		Return strResult

	End Function
	''' <summary>
	''' Ends every running process with the named executable, then waits two seconds so those
	''' processes can exit before the caller continues. Errors are ignored.
	''' </summary>
	Public Shared Sub subKillTheProcessHandler()

		Try

			subTerminateAllProcessesWithName("SystemInfo.exe")

			subWait(2000)

		Catch ex As Exception
		End Try

	End Sub
	''' <summary>
	''' Returns the paths of source files, from strDirFrom and its direct subfolders, whose
	''' counterpart under strDirTo is missing or has a different byte length. Files of equal length
	''' count as unchanged, even if their content differs.
	''' </summary>
	Public Shared Function funcCompareDirectories(ByVal strDirFrom As String, ByVal strDirTo As String) As ArrayList
		Dim arrResult As ArrayList = New ArrayList()
		' Any exception, such as an unreadable subfolder, stops the scan, and the paths found so
		' far are returned.
		Try
            'For each file in A, see if it exists in B:
			For Each strFileName As String In New String() {strDirFrom}.Concat(Directory.GetDirectories(strDirFrom))
				' The files of strDirFrom and of its immediate subfolders are checked; deeper levels
				' are not.
				For Each strX As String In Directory.GetFiles(strFileName)
                    ' The counterpart path swaps the roots by text: "C:\a\sub\x.txt" with "C:\a"
                    ' and "D:\b" gives "D:\b\sub\x.txt". String.Replace is case-sensitive here
                    ' despite Option Compare Text.
                    Dim strYifExists As String = strX.Replace(strDirFrom, strDirTo)
                    If File.Exists(strYifExists) Then
                        If FileLen(strYifExists) = FileLen(strX) Then
                            Continue For
                        End If
                    End If
                    Dim intResult As Integer = arrResult.Add(strX)
				Next
			Next
		Catch ex As Exception
		End Try
		Return arrResult
	End Function
	''' <summary>
	''' Deletes only files directly in strDir, not in subfolders. With a prefix, it deletes only
	''' files whose name without extension starts with it, ignoring case: "log" matches "LogA.txt"
	''' but not "mylog.txt". Files are listed first and deleted afterwards, and each failed delete
	''' is skipped.
	''' </summary>
	Public Shared Sub subDeleteAllFilesInDirectory(ByVal strDir As String, Optional ByVal strWhoseFilenamesBeginWith As String = "")
		If Directory.Exists(strDir) Then
			Dim arrSelectdFiles As ArrayList = New ArrayList()
			For Each strFileName As String In Directory.GetFiles(strDir)
				If strWhoseFilenamesBeginWith = "" Then
					Dim intResult As Integer = arrSelectdFiles.Add(strFileName)
				Else
					If LCase(GetFileNameWithoutExtension(strFileName)).StartsWith(strWhoseFilenamesBeginWith.ToLower()) Then
						Dim intResult As Integer = arrSelectdFiles.Add(strFileName)
					End If
				End If
			Next
			For Each x As Object In arrSelectdFiles
				Try
                    File.Delete(CStr(x))
                Catch ex As Exception
				End Try


			Next
		End If

	End Sub
	''' <summary>
	''' A null or empty source or delimiter yields a one-element array holding strSource as given.
	''' Otherwise VB Split cuts at every occurrence of the whole delimiter string.
	''' </summary>
	Public Shared Function funcSplit(ByVal strSource As String, ByVal strDelimiter As String) As String()
		If String.IsNullOrEmpty(strSource) OrElse String.IsNullOrEmpty(strDelimiter) Then
			Return {strSource}
		End If

		Return Split(strSource, strDelimiter)
	End Function
	''' <summary>
	''' Tries SystemRoot, then windir. An unset variable gives Nothing, which VB's = treats as equal
	''' to "", so the fallback still runs. If both are unset, the result is Nothing.
	''' </summary>
	Public Shared Function funcGetWindowsDirectory() As String
		Dim strResult As String = ""
		If strResult = "" Then
			Try
				strResult = Environment.GetEnvironmentVariable("SystemRoot")
			Catch ex As Exception
			End Try
		End If
		If strResult = "" Then
			Try
				strResult = Environment.GetEnvironmentVariable("windir")
			Catch ex As Exception
			End Try
		End If
		Return strResult
	End Function
    ''' <summary>
    ''' An ArrayList is not synchronised, so code on several threads must lock around reads and
    ''' writes of this list.
    ''' </summary>
    Private Shared ReadOnly _lstConvertJobIDs As New ArrayList()
    Public Shared ReadOnly Property propConvertJobIDsIdentifiedAcrossAllThreads() As ArrayList
		Get
			' The one shared list, so items added to it are kept.
			Return _lstConvertJobIDs
		End Get
	End Property
	''' <summary>
	''' Each listed character is removed rather than replaced, so the name gets shorter instead of
	''' gaining substitutes.
	''' </summary>
	Public Shared Function funcMakeValidFilename(ByVal strFn As String)
		Dim strInvalidChars As String = "\/:*?""<>|"
		For intCounter As Integer = 0 To Len(strInvalidChars) - 1
			strFn = strFn.Replace(funcMidStr(strInvalidChars, intCounter, 1), "")
		Next

		Return strFn

	End Function
	''' <summary>
	''' Converts a string having a SQL statement written in Access to a SQL statement that fully complies with Unicode.
	''' (This applies to any text field that is irregardless of a language, written in Cyrillic or Arabic or Chinese)
	''' </summary>
	''' <param name="strSQL"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function funcUnicodeSQL(ByVal strSQL As String) As String
		Try
			Dim strResult As String = ""
			Dim strPrepared As String = strSQL.Replace("u", " u")
			For Each strWord As String In strPrepared.Split(" "c)

				' Only words starting with "like" or "ilike", in any case, are rewritten. Every
				' other word jumps straight to being appended.
				If Not LCase(Trim(strWord)).StartsWith("like") Then
					If Not LCase(Trim(strWord)).StartsWith("ilike") Then
						GoTo lblLiteralOrSomethingElse
					End If
				End If

				Dim intOccurrence As Integer = 0
				Dim intCtr1 As Integer = 0
				Do
					' Each `"%` in the word is counted. Only even-numbered occurrences get a "u"
					' put before them; odd ones are stepped past.
					intOccurrence = funcInstr(strWord, """%", intOccurrence)
					If intOccurrence > 0 Then
						intCtr1 += 1
						If intCtr1 Mod 2 = 0 Then

							' Strings.Replace with a start position returns only the text from
							' that position on. That is why the unchanged head of the word is
							' prepended with funcMidStr before the single replacement is joined
							' on.
							strWord = funcMidStr(strWord, 0, intOccurrence - 1) & Replace(strWord, """%", "u""%", intOccurrence, 1)
							intOccurrence += 2
						Else
							intOccurrence += 1
						End If
					End If
				Loop Until intOccurrence >= Len(strWord) - 1 OrElse intOccurrence = 0
lblLiteralOrSomethingElse:
				' Every word, rewritten or not, is appended with one trailing space, so the result
				' ends with a space. Any exception returns strSQL unchanged.
				strResult &= strWord & " "
			Next
			strResult = strResult.Replace(" u", "u")
			Return strResult

		Catch ex As Exception
			Return strSQL
		End Try

	End Function
    Public Shared Function funcBitmapFromFile(ByVal strFnP As String) As Bitmap
        Dim result As Bitmap = Nothing
        Try
            Using fs As FileStream = New FileStream(strFnP, FileMode.Open, FileAccess.Read)
                ' Returns Nothing when the file is missing or unreadable. The copy keeps no hold on
                ' the stream, which is closed here.
                Using img As Image = Image.FromStream(fs)
                    result = New Bitmap(img)
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return result
    End Function
    ''' <summary>
    ''' The index is zero-based and is not checked: ("cat", 0, "b") gives "bat", while an index past
    ''' the end throws. Only the first character of strNewChar is used.
    ''' </summary>
    Public Shared Function funcReplaceCharAtIndex(ByVal strX As String, ByVal intIndex As Integer, ByVal strNewChar As String) As String
		Dim arr As Char() = strX.ToCharArray()
		arr(intIndex) = CChar(strNewChar)
		Dim strResult = New String(arr)
		Return strResult

	End Function
	Public Shared Function funcBitmapToByteArray(ByVal bmpX As Bitmap) As Byte()
		Dim byteResult As Byte() = Nothing
		Try
			' The conversion goes through the TypeConverter registered for Bitmap. Any failure
			' returns Nothing.
			byteResult = CType(System.ComponentModel.TypeDescriptor.GetConverter(bmpX).ConvertTo(bmpX, GetType(Byte())), Byte())
		Catch ex As Exception
		End Try
		Return byteResult
	End Function
	Public Shared Function funcGetFileEncodingType(ByVal strFnP As String) As Encoding
		' Checks at most the first four bytes for a byte-order mark. It returns Encoding.ASCII
		' when no mark is found, the file is missing or reading fails.
		Dim encResult As Encoding = Encoding.ASCII
		Try
			If Not File.Exists(strFnP) Then GoTo lblReturnASCII
			Dim bytFile As Byte() = New Byte(4) {}

			'read raw content of txtfile

			Dim intBytesRead As Integer
			Using s As FileStream = New FileStream(strFnP, FileMode.Open, FileAccess.Read)
				intBytesRead = s.Read(bytFile, 0, 4)
			End Using

			If bytFile(0) = 239 AndAlso bytFile(1) = 187 AndAlso bytFile(2) = 191 Then
				Return Encoding.UTF8
			ElseIf bytFile(0) = 255 AndAlso bytFile(1) = 254 AndAlso bytFile(2) = 0 AndAlso bytFile(3) = 0 Then
				Return Encoding.UTF32
			ElseIf bytFile(0) = 255 AndAlso bytFile(1) = 254 Then
				Return Encoding.Unicode
			ElseIf bytFile(0) = 254 AndAlso bytFile(1) = 255 Then
				Return Encoding.BigEndianUnicode
			ElseIf bytFile(0) = 0 AndAlso bytFile(1) = 0 AndAlso bytFile(2) = 254 AndAlso bytFile(3) = 255 Then
				' Big-endian UTF-32 with a byte-order mark; Encoding.UTF32 covers only
				' little-endian.
				Return New UTF32Encoding(True, True)
			Else
				GoTo lblReturnASCII
			End If

		Catch ex As Exception
		End Try
lblReturnASCII:
		Return encResult
	End Function
	''' <summary>
	''' Recursively deletes the directory specified by strDir
	''' </summary>
	''' <param name="strDir"></param>
	''' <remarks></remarks>
	Public Shared Sub subRecursiveDelete(ByVal strDir As String)

        ' Escalating attempts follow, and each later step runs only if the folder still exists.
        ' All errors are swallowed, so the folder may still exist when the method returns.
        If Directory.Exists(strDir) Then
            Try
                ' A tree with no files anywhere beneath it is deleted at once.
                If Directory.GetFiles(strDir, "*.*", SearchOption.AllDirectories).Length = 0 Then
                    Directory.Delete(strDir, True)
                    Return
                End If
                File.SetAttributes(strDir, FileAttributes.Normal)
            Catch ex As Exception
            End Try

            'Let's use rmDir
            Try
                ' Paths containing a double quote or a percent sign skip the shell step, since
                ' they would break the quoted argument or be expanded by cmd.
                If strDir.IndexOfAny(New Char() {""""c, "%"c}) < 0 Then
                    ' With Wait set to False, Shell returns at once and the timeout is not
                    ' applied, so rmdir may still be running while the next steps check and
                    ' delete.
                    Dim intResult As Integer = Shell("cmd.exe /c rmdir /s /q """ & strDir & """", AppWinStyle.NormalFocus, False, 100)
                End If
            Catch ex As Exception
            End Try

        End If

        If Directory.Exists(strDir) Then
            Try
                Directory.Delete(strDir, True)
            Catch ex As Exception
            End Try

        End If

        ' Clears attributes such as read-only on every file in the tree before deleting it, then
        ' retries the top-level files. Empty subfolders and strDir itself are left in place.
        If Directory.Exists(strDir) Then
            For Each strX As String In Directory.GetFiles(strDir, "*", System.IO.SearchOption.AllDirectories)
                Try
                    File.SetAttributes(strX, FileAttributes.Normal)
                    File.Delete(strX)
                Catch ex As Exception
                End Try

            Next
        End If

        If Directory.Exists(strDir) Then
            For Each strX As String In Directory.GetFiles(strDir)
                Try
                    File.SetAttributes(strX, FileAttributes.Normal)
                    File.Delete(strX)
                Catch ex As Exception
                End Try

            Next

        End If

    End Sub
    Public Shared Function funcAlphaNumeric(ByVal strX As String, Optional ByVal boolTrim As Boolean = True) As String
        ' Characters other than ASCII letters, digits, space, underscore and hyphen become spaces
        ' before funcPascalCase runs, so "a.b!c" is passed to it as "a b c". Trim then removes
        ' outer spaces unless boolTrim is False.
        Dim strResult As String = funcPascalCase(Regex.Replace(strX, "[^a-zA-Z0-9 _-]", " "))
        If boolTrim Then
            strResult = Trim(strResult)
        End If
        Return strResult
    End Function
    Public Shared Function funcReadTextFile_Unicode(ByVal strFnP As String, Optional ByVal encX As Encoding = Nothing) As String
        Dim strResult As String = ""
        'Main purpose is to read Unicode text files, but it should do a good job with other encodings

        Try
            ' Defaults to UTF-16 little-endian. Because byte-order-mark detection is on, a file
            ' that starts with a UTF-8 or other mark is read in that encoding instead. Errors are
            ' logged and "" is returned.
            If encX Is Nothing Then encX = Encoding.Unicode
            Dim sr As StreamReader = New StreamReader(strFnP, encX, True)
            strResult = sr.ReadToEnd()
            sr.Close()

        Catch ex As Exception
            subLogErr(ex, "")
        End Try

        Return strResult
    End Function
End Class
