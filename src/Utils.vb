Imports System.IO

Partial Public Class Utils
    Implements IDisposable

#Region "File Functions"

    ''' <summary>
    ''' Roll over the oDebugFile file if it exceeds the maximum size
    ''' </summary>
    ''' <param name="strDebugFilename">Base filename</param>
    ''' <param name="intMaxFilesizeBytes">Maximum filesize</param>
    ''' <returns>True if rolled over, otherwise False</returns>
    ''' <remarks></remarks>
    Public Shared Function funcFileRollover(ByVal strDebugFilename As String, _
                                                   ByVal intMaxFilesizeBytes As Long) As Boolean

        funcFileRollover = False
        If IO.File.Exists(strDebugFilename) Then
            ' The limit is inclusive, so a limit of 0 rolls over any existing file, even an empty
            ' one.
            If New FileInfo(strDebugFilename).Length >= intMaxFilesizeBytes Then
                Dim intFilenameMod As Long = 1
                ' Finds the first unused numbered name next to the log, always with a .txt
                ' extension whatever the original had. With debug.log and debug-001.txt present,
                ' the log moves to debug-002.txt. The number is padded to three digits but keeps
                ' counting past 999.
                Do While Utils.funcFileExists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strDebugFilename), System.IO.Path.GetFileNameWithoutExtension(strDebugFilename) & "-" & intFilenameMod.ToString("000") & ".txt"))
                    intFilenameMod += 1
                Loop
                Try
                    System.IO.File.Move(strDebugFilename, System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strDebugFilename), System.IO.Path.GetFileNameWithoutExtension(strDebugFilename) & "-" & intFilenameMod.ToString("000") & ".txt"))
                Catch ex As Exception
                End Try
                ' True is returned once the size threshold is met, even if the move above threw
                ' and was ignored.
                Return True
            End If
        End If

    End Function


    ''' <summary>
    ''' Tests that a file can be written to and deleted from the specified folder
    ''' </summary>
    ''' <param name="strPath">Folder path to test (created if it does not exist)</param>
    ''' <param name="strExtension">Default .tmpx, string appended to the temporary file name</param>
    ''' <returns>True if a temporary file could be written and deleted, otherwise False</returns>
    ''' <remarks></remarks>
    Public Shared Function funcTestPermission(ByVal strPath As String, Optional ByVal strExtension As String = ".tmpx") As Boolean
        Dim strFullPath As String = ""
        Try
            ' Creation errors are ignored here, so a folder that could not be created shows up
            ' through the write below.
            If Not Directory.Exists(strPath) Then
                Try
                    Dim diCreateDir As DirectoryInfo = IO.Directory.CreateDirectory(strPath)
                Catch ex As Exception
                End Try
            End If
            ' "(no extension)" is taken as a request for a probe name with no extension.
            If strExtension = "(no extension)" Then strExtension = ""
            strFullPath = System.IO.Path.Combine(strPath, Utils.funcRandomString() & strExtension)


            ' Any exception from the write lands in the outer Catch and yields False.
            My.Computer.FileSystem.WriteAllText(strFullPath, " ", False)

            ' A failed delete is swallowed and does not change the True result.
            Try
                IO.File.Delete(strFullPath)
            Catch ex As Exception
            End Try
            funcTestPermission = True

        Catch ex As Exception
            ' strFullPath may still be "" here if the failure came before it was set. The delete
            ' error that causes is swallowed.
            Try
                IO.File.Delete(strFullPath)
            Catch exx As Exception
            End Try

            funcTestPermission = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the size of a file in bytes
    ''' </summary>
    ''' <param name="strFullFNP">Full filename/path</param>
    ''' <returns>Size in bytes, 0 if the file does not exist</returns>
    ''' <remarks></remarks>
    Public Shared Function funcFilesize(ByVal strFullFNP As String) As Long
        funcFilesize = 0
        Try
            If strFullFNP <> "" Then
                If IO.File.Exists(strFullFNP) Then
                    ' Any error reading the size, such as denied access, leaves the result at 0,
                    ' the same as a missing file or an empty path.
                    funcFilesize = CLng(New FileInfo(strFullFNP).Length.ToString)
                End If
            End If
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Check whether a file is accessible to the current user
    ''' </summary>
    ''' <param name="strFnP">Filename/path to test access</param>
    ''' <param name="intSecsToKeepTrying">Keep the process working for up to intSecsToKeepTrying secs to try and access the file</param>
    ''' <returns>True if file is inaccessible</returns>
    ''' <remarks></remarks>
    Public Shared Function funcIsFileInUse(ByVal strFnP As String, Optional ByVal intSecsToKeepTrying As Long = 0) As Boolean
        Dim dtStart As Date
        ' A missing file is reported as not in use.
        If Not IO.File.Exists(strFnP) Then Return False

        dtStart = Now

        ' Do...Loop Until tests after the body, so with the default of 0 seconds exactly one
        ' attempt is made.
        Do

            Try

                ' Handle number 1 is fixed, so this must not run alongside other
                ' Microsoft.VisualBasic file I/O that uses number 1. Opening with LockRead fails
                ' while another handle holds the file in a conflicting share mode, and that
                ' failure is what marks the file as in use.
                FileOpen(1, strFnP, OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)
                FileClose(1)
                Return False

            Catch ex As Exception
                Utils.subWait(4)
            End Try
        Loop Until Now.Subtract(dtStart).TotalSeconds >= intSecsToKeepTrying

        Return True

    End Function

    ''' <summary>
    ''' Delete a file, ignoring any errors
    ''' </summary>
    ''' <param name="strFNP">Filename/path to delete</param>
    ''' <remarks></remarks>
    Public Shared Sub subDeleteFile(ByVal strFNP As String)
        Try
            IO.File.Delete(strFNP)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Remove invalid characters from a filename
    ''' </summary>
    ''' <param name="strFNP">Filename to clean</param>
    ''' <returns>Filename without invalid characters and with spaces replaced</returns>
    ''' <remarks></remarks>
    Public Shared Function funcValidFilename(ByVal strFNP As String) As String
        funcValidFilename = ""
        Dim strInvalid As String = "\/:*?""<>|"
        Dim sngX As Single
        For sngX = 0 To Len(strInvalid) - 1
            ' Only these nine characters are stripped, then spaces become underscores, so "a
            ' b:c?.txt" gives "a_bc.txt".
            strFNP = Replace(strFNP, strInvalid.Substring(CInt(sngX), 1), "")
        Next
        funcValidFilename = Replace(strFNP, " ", "_")
    End Function


#End Region

#Region "Time Functions"

    ''' <summary>
    ''' Format a timespan string for immediate display
    ''' </summary>
    ''' <param name="ts">Timespan to format</param>
    ''' <returns></returns>
    ''' <remarks>Returns a string up to days</remarks>
    Public Shared Function funcFormatTimespan(ByVal ts As TimeSpan, Optional ByVal boolIncludeMilliseconds As Boolean = False) As String

        Dim strTime As String = ""

        If ts.Days > 0 Then strTime = strTime & ts.Days.ToString & ":"
        ' Hours are not zero-padded: 3725 seconds gives "1:02:05" and 90 seconds gives "01:30".
        If ts.Hours > 0 Or ts.Days > 0 Then strTime = strTime & CDec(ts.Hours).ToString("0") & ":"
        strTime = strTime & CDec(ts.Minutes).ToString("00") & ":"
        strTime = strTime & CDec(ts.Seconds).ToString("00")

        If boolIncludeMilliseconds Then
            Dim strMS As String = ts.Milliseconds.ToString("000")
            If Len(strMS) > 3 Then strMS = strMS.Substring(0, 3)
            strTime = strTime & "." & strMS
        End If

        Return strTime

    End Function


    Public Shared Function funcSecondsToFormattedTime(ByVal secsX As Double) As String

        Dim strTime As String = ""
        ' Only whole seconds are used, so 59.7 seconds gives "00:59" and 3725 gives "01:02:05".
        Dim ts As TimeSpan = TimeSpan.FromSeconds(secsX)

        If ts.Days > 0 Then strTime = strTime & CDec(ts.Days).ToString("0") & ":"
        If ts.Hours > 0 Or ts.Days > 0 Then strTime = strTime & CDec(ts.Hours).ToString("00") & ":"
        strTime = strTime & CDec(ts.Minutes).ToString("00") & ":"
        strTime = strTime & CDbl(ts.Seconds).ToString("00")

        'Drop any fractional part
        If strTime.IndexOf(".") > 0 Then
            strTime = strTime.Substring(0, strTime.IndexOf("."))
        End If


        Return strTime

    End Function

    ''' <summary>
    ''' Format a number of seconds as a long readable string
    ''' </summary>
    ''' <param name="dblSecs">Number of seconds</param>
    ''' <param name="boolUseShortMinAndSecStrings">True to use the short words for minutes and seconds</param>
    ''' <returns>Readable string of days, hours, minutes and seconds</returns>
    ''' <remarks></remarks>
    Public Shared Function funcSecsToLongTimeString(ByVal dblSecs As Double, Optional ByVal boolUseShortMinAndSecStrings As Boolean = False) As String
        Dim strTime As String = ""
        Dim strMin, strSec As String
        If boolUseShortMinAndSecStrings Then
            strMin = "min"
            strSec = "sec"
        Else
            strMin = "minute"
            strSec = "second"
        End If
        ' Zero-valued parts are omitted and every part ends with a space. 3661 gives "1 hour 1
        ' minute 1 second ", and anything under one second gives "".
        Dim ts As TimeSpan = TimeSpan.FromSeconds(dblSecs)

        If ts.Days = 1 Then
            strTime = strTime & CStr(ts.Days) & " day "
        ElseIf ts.Days > 1 Then
            strTime = strTime & CStr(ts.Days) & " days "
        End If

        If ts.Hours = 1 Then
            strTime = strTime & CStr(ts.Hours) & " hour "
        ElseIf ts.Hours > 1 Then
            strTime = strTime & CStr(ts.Hours) & " hours "
        End If

        If ts.Minutes = 1 Then
            strTime = strTime & CStr(ts.Minutes) & " " & strMin & " "
        ElseIf ts.Minutes > 1 Then
            strTime = strTime & CStr(ts.Minutes) & " " & strMin & "s "
        End If

        If ts.Seconds = 1 Then
            strTime = strTime & CStr(ts.Seconds) & " " & strSec & " "
        ElseIf ts.Seconds > 1 Then
            strTime = strTime & CStr(ts.Seconds) & " " & strSec & "s "
        End If

        Return strTime
    End Function

    ''' <summary>
    ''' Format a number of seconds for display in a tooltip
    ''' </summary>
    ''' <param name="dblSecs">Number of seconds</param>
    ''' <returns>Readable string of days, hours, minutes and seconds</returns>
    ''' <remarks></remarks>
    Public Shared Function funcTooltipLongTimeString(ByVal dblSecs As Double) As String
        Dim strTime As String = ""
        Dim ts As TimeSpan = TimeSpan.FromSeconds(dblSecs)
        Dim strPlural As String = ""

        If ts.Days > 0 Then
            If ts.Days > 1 Then strPlural = "s"
            strTime = strTime & CStr(ts.Days) & " day" & strPlural & ", "
        End If

        ' Reset so a plural from the previous part does not carry over.
        strPlural = ""
        If ts.Hours > 0 Then
            If ts.Hours > 1 Then strPlural = "s"
            strTime = strTime & CStr(ts.Hours) & " hour" & strPlural & ", "
        End If

        strPlural = ""
        If ts.Minutes <> 1 Then strPlural = "s"
        ' Minutes and seconds are always shown, even at zero, while days and hours appear only
        ' when non-zero. 61.5 gives "1 minute, 1.5 seconds".
        strTime = strTime & CStr(ts.Minutes) & " minute" & strPlural & ", "

        strPlural = ""
        If ts.Seconds <> 1 Then strPlural = "s"
        strTime = strTime & CStr(ts.Seconds)
        If ts.Milliseconds > 0 Then
            ' The fraction keeps up to three digits and uses the current culture's decimal
            ' separator. Any fraction forces the plural "seconds".
            strTime = strTime & CDec(ts.Milliseconds / 1000).ToString(".###")
            strPlural = "s"
        End If
        strTime = strTime & " second" & strPlural

        Return strTime
    End Function

    ''' <summary>
    ''' Convert a timespan string into a number of seconds
    ''' </summary>
    ''' <param name="strTimespan">Timespan string</param>
    ''' <param name="boolSecondsNotIncluded">True if the string has no seconds part</param>
    ''' <returns>Total number of seconds</returns>
    ''' <remarks></remarks>
    Public Shared Function funcTimespanToSeconds(ByVal strTimespan As String, Optional ByVal boolSecondsNotIncluded As Boolean = False) As Long
        If boolSecondsNotIncluded Then
            ' Here "01:30" becomes "01:30:00", which is 5400 seconds.
            strTimespan = strTimespan & ":00"
        ElseIf strTimespan.IndexOf(":") = strTimespan.LastIndexOf(":") Then
            ' TimeSpan.Parse reads a single-colon string as hours:minutes, so "05:30" becomes
            ' "00:05:30" and returns 330 seconds. Parse throws FormatException on text it cannot
            ' read, and nothing here catches it.
            strTimespan = "00:" & strTimespan
        End If
        Dim ts As TimeSpan = TimeSpan.Parse(strTimespan)
        ' CLng rounds any fractional seconds to the nearest whole, with halves going to even.
        Return CLng(ts.TotalSeconds)
    End Function

#End Region

#Region "Database Utils"

    ''' <summary>
    ''' Create an SQL date string based on the specified date
    ''' </summary>
    ''' <param name="dt">Date to format</param>
    ''' <returns>Formatted date, with the time appended if the date has a time part</returns>
    ''' <remarks></remarks>
    Public Shared Function funcSQLDate(ByVal dt As DateTime) As String

        funcSQLDate = ""
        Try

            Dim ts As TimeSpan = dt.TimeOfDay
            ' Month and day are not zero-padded.
            funcSQLDate = dt.Year.ToString & "-" & dt.Month.ToString & "-" & dt.Day.ToString

            ' Any time of day other than exact midnight adds the time part. The hour is unpadded
            ' 24-hour and fractions of a second are dropped.
            If ts.TotalHours > 0 Then
                funcSQLDate = funcSQLDate & " " & CStr(dt.Hour) & ":" & CDec(dt.Minute).ToString("00") & ":" & CDec(dt.Second).ToString("00")
            End If

        Catch ex As Exception
            funcSQLDate = dt.ToString
        End Try


    End Function

    Public Shared Function funcSQLFieldStringMatch(ByVal strField As String, ByVal strString As String) As String
        ' Doubling single quotes keeps the value inside one T-SQL string literal. strField is
        ' inserted as given.
        Return strField & " ='" & Replace(strString, "'", "''") & "'"
    End Function

    Public Shared Function funcSQLFieldDateTimeMatch(ByVal strField As String, ByVal strDateTime As String) As String
        ' CDate parses strDateTime with the current culture and throws InvalidCastException if it
        ' cannot.
        Return strField & " = CONVERT(DATETIME,'" & funcSQLDate(CDate(strDateTime)) & "')"
    End Function

    Public Shared Function funcSQLOrderBy(ByVal strField As String) As String
        Return " ORDER BY " & strField & " ASC"
    End Function

    Public Shared Function funcSQLFieldDateBetween(ByVal strField As String, ByVal strStartDateTime As DateTime, ByVal strEndDateTime As DateTime) As String
        ' BETWEEN includes both ends, so an end value at midnight covers only that instant of the
        ' last day.
        Return strField & " BETWEEN CONVERT(DATETIME,'" & funcSQLDate(strStartDateTime) & "') AND CONVERT(DATETIME,'" & funcSQLDate(strEndDateTime) & "')"
    End Function

    Public Shared Function funcSQLBoolToBit(ByVal boolX As Boolean) As Single
        Return Convert.ToSingle(Convert.ToInt32(boolX))
    End Function

    ''' <summary>
    ''' Convert a database boolean field to a VB boolean
    ''' </summary>
    ''' <param name="objX">Database object to transform</param>
    ''' <returns>True or False</returns>
    ''' <remarks>Only the text "true" (any case) is interpreted as TRUE, all else = FALSE</remarks>
    Public Shared Function funcDBValueToBoolean(ByVal objX As Object, Optional ByVal boolReturnTrueIfNULL As Boolean = False) As Boolean
        Dim strValue As String = CStr(nvl(objX, ""))

        ' The True-if-null option also applies when the value converts to an empty string.
        If boolReturnTrueIfNULL And strValue = "" Then
            Return True
        Else
            Return CBool(IIf(LCase(CStr(nvl(objX, ""))) = "true", True, False))
        End If
    End Function

    ''' <summary>
    ''' Returns the type name for a field type code
    ''' </summary>
    ''' <param name="strType">Field type code</param>
    ''' <returns>Type name</returns>
    ''' <remarks></remarks>
    Public Shared Function funcGetFieldType(ByVal strType As String) As String
        Select Case LCase(strType)
            Case "str"
                funcGetFieldType = "String"
            Case "dt"
                funcGetFieldType = "DateTime"
            Case "int"
                funcGetFieldType = "Int32"
            Case "dbl"
                funcGetFieldType = "Double"
            Case "bl"
                funcGetFieldType = "Boolean"
            Case Else
                funcGetFieldType = "Object"
        End Select
    End Function

#End Region

#Region "Data Functions"

    Public Shared Function funcGetYesNoFromBool(ByVal boolValue As Boolean) As String
        funcGetYesNoFromBool = "NO"
        Try
            If boolValue Then
                funcGetYesNoFromBool = "YES"
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function funcGetBoolFromYesNo(ByVal strYesNo As String) As Boolean
        funcGetBoolFromYesNo = False
        Try
            ' Case and surrounding spaces are ignored, and anything other than "YES" gives False.
            If Trim(UCase(strYesNo)) = "YES" Then
                funcGetBoolFromYesNo = True
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function funcFormatKeywords(ByVal strKeywords As String) As String
        funcFormatKeywords = ""
        If strKeywords <> "" Then
            ' Commas and semicolons become spaces without collapsing runs, so "a, b" gives "a  b".
            strKeywords = strKeywords.Replace(",", " ")
            funcFormatKeywords = strKeywords.Replace(";", " ")
            funcFormatKeywords = funcFormatKeywords.Trim()
        End If
    End Function

    Public Shared Function funcSort(ByVal arrX() As String) As String()
        ' An empty input returns the two-element array {"", ""} produced by splitting a single
        ' space, not an empty array.
        Dim arrSorted() As String = " ".Split(" "c)
        If arrX.Length > 0 Then
            Dim alX As New ArrayList(arrX)
            ' ArrayList.Sort uses the default comparer, which orders strings by the current
            ' culture.
            alX.Sort()
            arrSorted = DirectCast(alX.ToArray(GetType(String)), String())
        End If
        Return arrSorted
    End Function

    Public Shared Function funcDecimals(ByVal dblValue As Double, ByVal intDecimalPlaces As Long) As String
        funcDecimals = ""
        ' CLng rounds half to even, so (2.5, 0) gives "2" and (3.14159, 2) gives "3.14". Trailing
        ' zeros are not kept, and CStr uses the current culture's decimal separator. A scaled
        ' value beyond the Long range throws OverflowException.
        funcDecimals = CStr(CLng(dblValue * 10 ^ intDecimalPlaces) / 10 ^ intDecimalPlaces)
    End Function

    Public Shared Function funcRandomString(Optional ByVal boolLongString As Boolean = False) As String
        Dim strResult As String = ""
        Dim rndX As New Random(New Random().Next(0, Integer.MaxValue))
        Dim strWords As String = "lorem ipsum dolor sit amet consectetur adipiscing elit sed do eiusmod tempor incididunt ut labore et dolore magna aliqua"
        Dim intPos As Long
        If Not boolLongString Then
            intPos = rndX.Next(0, CInt(Len(strWords) / 2))
        Else
            intPos = rndX.Next(0, CInt(Len(strWords) / 10 * 3))
        End If
        intPos = strWords.IndexOf(CChar(" "), CInt(intPos))
        If intPos = -1 Then
            intPos = 0
        End If
        Dim arrWords() As String = Split(strWords.Substring(CInt(intPos), CInt(Len(strWords) - intPos)), " ")
        If arrWords.Length < 2 Then
            arrWords = Split(strWords, " ")
        End If
        For intPos = 0 To arrWords.Length - 1
            If strResult = "" Then
                strResult = strResult & arrWords(CInt(intPos)) & " "
            ElseIf rndX.Next(0, 2) = 1 Then
                strResult = strResult & arrWords(CInt(intPos)) & " "
            End If
            ' In short mode each word has a one-in-ten chance of ending the run.
            If boolLongString = False And rndX.Next(0, 10) = 1 Then
                Exit For
            End If
        Next
        If strResult <> "" Then
            strResult = Trim(strResult)
        End If
        If strResult = "" Then
            ' When no word survives, the current file time is used so the result is never empty.
            strResult = DateTime.Now.ToFileTime.ToString
        End If
        Return strResult
    End Function

    'WARNING: MAY DELETE DIRECTORY CONTENTS DEPENDING ON PARAMETERS HERE!
    ''' <summary>
    ''' Copy a directory and its contents to a different folder
    ''' </summary>
    ''' <param name="strSourcePath">Source directory</param>
    ''' <param name="strDestPath">Destination directory to copy files to (if it does not exist, it will be created)</param>
    ''' <param name="boolOverwrite">True to overwrite existing files, false if the file should not be copied (default false)</param>
    ''' <remarks>WARNING: MAY DELETE DIRECTORY CONTENTS DEPENDING ON PARAMETERS HERE!</remarks>
    Public Shared Sub subCopyDirectory(ByVal strSourcePath As String, ByVal strDestPath As String, Optional ByVal boolOverwrite As Boolean = False)

        Dim diSource As DirectoryInfo = New DirectoryInfo(strSourcePath)
        Dim diDestination As DirectoryInfo = New DirectoryInfo(strDestPath)
        If Not diSource.Exists Then
            'Directory to copy from does not exist
            Exit Sub
        End If

        'Check that the parent exists
        If Not diDestination.Parent.Exists Then
            Try
                ' Errors creating the parent are ignored. If it is still missing, Create below
                ' throws.
                Dim diX As DirectoryInfo = Directory.CreateDirectory(diDestination.Parent.FullName)
            Catch ex As Exception
            End Try

        End If

        'Create the destination directory if it does not exist
        If Not diDestination.Exists Then
            ' Unlike the file copies, a failure here is not caught and propagates to the caller.
            diDestination.Create()
        End If

        Dim fi As FileInfo
        'Now, loop through all files
        For Each fi In diSource.GetFiles
            If boolOverwrite Then
                Try
                    fi.CopyTo(Path.Combine(diDestination.FullName, fi.Name), True)
                Catch ex As Exception
                End Try
            Else
                ' Without overwrite, existing destination files are left untouched. Copy errors
                ' are swallowed in both branches, so the method can return with some files not
                ' copied.
                If Not Utils.funcFileExists(Path.Combine(diDestination.FullName, fi.Name)) Then
                    Try
                        fi.CopyTo(Path.Combine(diDestination.FullName, fi.Name), False)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next

        'Now, successively call ourselves for any subdirectories
        Dim sdi As DirectoryInfo
        For Each sdi In diSource.GetDirectories
            subCopyDirectory(sdi.FullName, Path.Combine(diDestination.FullName, sdi.Name), boolOverwrite)
        Next

    End Sub


    ''' <summary>
    ''' Rependin $strPrependedWith to each piece of data in $strXML
    ''' </summary>
    ''' <param name="strXML"></param>
    ''' <param name="strPrependedWith"></param>
    ''' <param name="boolRemove">Remove the pieces that start with $strPrependedWith</param>
    ''' <returns></returns>
    ''' <remarks>If $boolRemove is false, strips out the prepended data from the matching pieces</remarks>
    Public Shared Function funcRependInXML(ByVal strXML As String, ByVal strPrependedWith As String, ByVal boolRemove As Boolean) As Object

        ' The marker is normalised to "#name" plus a line feed, so callers may pass just the bare
        ' name.
        If Not strPrependedWith.StartsWith("#") Then strPrependedWith = "#" & strPrependedWith
        If Not strPrependedWith.EndsWith(ControlChars.Lf) Then strPrependedWith = strPrependedWith & ControlChars.Lf
        strPrependedWith = LTrim(strPrependedWith)
        ' Pieces are split on "|" and each non-empty piece is rejoined with a trailing "|". Empty
        ' pieces vanish and a non-empty result always ends in "|". Example: "#a" + Lf + "X|Y" with
        ' marker "a" gives "X|Y|" when keeping and "Y|" when removing.
        Dim arrParts() As String = Split(strXML, "|")

        strXML = ""
        For X As Integer = 0 To arrParts.Length - 1
            Dim strPart As String = arrParts(X)
            'have we found a boundary?
            If UCase(strPart).StartsWith(UCase(strPrependedWith)) Then
                If boolRemove Then
                    strPart = ""
                Else
                    ' Only the leading marker is removed, whatever its case.
                    strPart = strPart.Substring(Len(strPrependedWith))
                End If
            End If
            If strPart <> "" Then strXML = strXML & strPart & "|"
        Next

        Return strXML

    End Function

#End Region

End Class
