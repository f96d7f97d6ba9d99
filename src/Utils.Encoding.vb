Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Partial Public Class Utils
    Implements IDisposable


    Public Shared Sub subSaveUnicodeTextFile(ByVal strFnP As String, ByVal strText As String, Optional ByVal boolAppend As Boolean = False)
        Dim fmX As FileMode = FileMode.Create
        If boolAppend Then
            If File.Exists(strFnP) Then
                fmX = FileMode.Append
            End If
        End If
        For intC As Integer = 0 To 4
            Try
                Using fsX As FileStream = New FileStream(strFnP, fmX, FileAccess.Write, FileShare.ReadWrite)
                    Using swX As StreamWriter = New StreamWriter(fsX, Encoding.Unicode)
                        swX.Write(strText)
                    End Using
                End Using
                Exit For
            Catch ex As Exception
                subLogErr(ex)
            End Try
            Threading.Thread.Sleep(1000)
        Next
    End Sub

    Public Shared Function IsNumericX(ByVal strX As String) As Boolean
        Try
            Dim boolDecSep As Boolean = False
            With strX
                If .Length = 0 Then
                    IsNumericX = False
                Else
                    For i As Integer = 0 To .Length - 1
                        If .Chars(i) = "." Then
                            If boolDecSep Then
                                IsNumericX = False
                                Exit Function
                            Else
                                boolDecSep = True
                            End If
                        Else
                            If Not IsNumeric(.Chars(i)) Then
                                IsNumericX = False
                                Exit Function
                            End If
                        End If
                    Next
                    IsNumericX = True
                End If
            End With
        Catch ex As Exception
            IsNumericX = False
        End Try
    End Function

    Public Shared Function funcSecsToLongTimeString_New(ByVal intSecs As Long, Optional ByVal NCI_boolUseShortMinAndSecStrings As Boolean = False, Optional ByVal boolShowMinutes As Boolean = True,
            Optional ByVal boolShowSeconds As Boolean = True) As String
        Dim intTimeAux As Long = intSecs
        Try
            funcSecsToLongTimeString_New = ""
            Dim NCI_sngSecondsInAMinute As Integer = 60
            Dim NCI_sngSecondsInAnHour As Integer = NCI_sngSecondsInAMinute * 60
            Dim NCI_sngSecondsInADay As Integer = NCI_sngSecondsInAnHour * 24
            Dim sngHours As Integer = CInt(Int(intSecs / NCI_sngSecondsInADay))
            If sngHours > 0 Then
                funcSecsToLongTimeString_New = String.Concat(funcSecsToLongTimeString_New, CStr(sngHours), " hour", If(sngHours > 1, "s", ""), ", ")
            End If
            intSecs = intSecs - (sngHours * NCI_sngSecondsInADay)

            Dim sngMinutes As Integer = CInt(Int(intSecs / NCI_sngSecondsInAnHour))
            If sngMinutes > 0 OrElse sngHours > 0 Then
                funcSecsToLongTimeString_New = String.Concat(funcSecsToLongTimeString_New, CStr(sngMinutes), " minute", If(sngMinutes > 1, "s", ""), ", ")
            End If

            If boolShowMinutes Then
                intSecs = intSecs - (sngMinutes * NCI_sngSecondsInAnHour)
                Dim sngSeconds As Integer = CInt(Int(intSecs / NCI_sngSecondsInAMinute))
                If sngSeconds > 0 OrElse sngMinutes > 0 OrElse sngHours > 0 Then
                    funcSecsToLongTimeString_New = String.Concat(funcSecsToLongTimeString_New, CStr(sngSeconds), " second", If(sngSeconds > 1, "s", ""), ", ")
                End If
                If boolShowSeconds Then
                    intSecs = intSecs - (sngSeconds * NCI_sngSecondsInAMinute)

                    funcSecsToLongTimeString_New = String.Concat(funcSecsToLongTimeString_New, CStr(intSecs), " second", If(intSecs > 1, "s", ""))
                End If
            End If
        Catch ex As Exception
            funcSecsToLongTimeString_New = CStr(intTimeAux) & " second"
        End Try
    End Function

    Public Shared Function funcRandomSeedEncode(ByVal strX As String, ByVal intSeed As Integer) As String
        funcRandomSeedEncode = ""
        Dim rndX As Random = New Random(intSeed)
        With strX
            Dim i As Integer = 0
            Do While i < .Length
                Dim intNew As Integer = AscW(CStr(.Chars(i))) + rndX.Next(1, 100)
                If intNew > 126 Then intNew = 32 + intNew - 126
                funcRandomSeedEncode = funcRandomSeedEncode & ChrW(intNew)
                i += 1
            Loop
        End With
    End Function

    Public Shared Function funcRandomSeedDecode(ByVal strX As String, ByVal intSeed As Integer) As String
        funcRandomSeedDecode = ""
        Dim rndX As Random = New Random(intSeed)
        With strX
            Dim i As Integer = 0
            Do While i < .Length
                Dim intNew As Integer = AscW(CStr(.Chars(i))) - rndX.Next(1, 100)
                If intNew < 32 Then intNew = 126 + intNew - 32
                funcRandomSeedDecode = funcRandomSeedDecode & ChrW(intNew)
                i += 1
            Loop
        End With
    End Function

    Public Shared Function funcCookieObfuscate(ByVal strCookie As String)
        Dim strEncoded As String = ""
        strEncoded = Convert.ToBase64String(Encoding.UTF8.GetBytes(strCookie))
        Dim idf As Integer = CInt(Int(Len(strEncoded) / 2))
        strEncoded = Mid(strEncoded, idf + 1, Len(strEncoded) - idf) & Mid(strEncoded, 1, idf)
        Return strEncoded.Trim
    End Function

    Public Shared Function funcCookieDeobfuscate(ByVal strObfuscatedCookie As String)
        Dim strDecoded As String = strObfuscatedCookie.Trim
        Dim idf As Integer = CInt(Int(Len(strDecoded) / 2))
        strDecoded = Mid(strDecoded, Len(strDecoded) - idf + 1, idf) & Mid(strDecoded, 1, Len(strDecoded) - idf)
        strDecoded = Encoding.UTF8.GetString(Convert.FromBase64String(strDecoded))
        Return strDecoded
    End Function

    Public Shared Function funcCheckUAC() As String
        funcCheckUAC = ""
        Try
            Dim regLM As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            Dim valueX As Microsoft.Win32.RegistryKey = regLM.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon")
            Try
                If CStr(valueX.GetValue("SystemSetupInProgress")) = "1" Then
                    funcCheckUAC = "Warning: Cannot detect UAC status here (SystemSetupInProgress = 1)."
                End If
            Catch ex0 As Exception
            End Try
            valueX.Close()
            regLM.Close()
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function funcHexToInt(ByVal strHex As String) As Integer
        funcHexToInt = 0
        Try
            funcHexToInt = Integer.Parse(strHex, Globalization.NumberStyles.HexNumber)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function funcSaveTextFile(ByVal strFnP As String, ByVal strText As String, ByVal encodingX As Encoding, Optional ByVal boolAppend As Boolean = False) As String
        If Not Directory.Exists(Path.GetDirectoryName(strFnP)) Then
            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(Path.GetDirectoryName(strFnP))
            Catch ex As Exception
            End Try
        End If
        funcSaveTextFile = ""
        If Directory.Exists(Path.GetDirectoryName(strFnP)) Then
            For intC As Integer = 0 To 4
                Try
                    My.Computer.FileSystem.WriteAllText(strFnP, strText, boolAppend, encodingX)
                    funcSaveTextFile = ""
                    Exit For
                Catch ex As Exception
                    funcSaveTextFile = ex.Message
                End Try
                Threading.Thread.Sleep(intC * 1000)
            Next
        End If
    End Function

    Public Shared Function funcTicksToDateTime(ByVal intTicks As Long) As DateTime
        Return New DateTime(intTicks)
    End Function

    Public Shared Function funcToBase64String(ByVal strInput As String) As String
        funcToBase64String = ""
        Try
            funcToBase64String = Convert.ToBase64String(Encoding.Unicode.GetBytes(strInput))
        Catch ex As Exception
            If Debugger.IsAttached Then subLog(String.Concat("funcToBase64String(""", strInput, ") Error: ", ex.ToString))
        End Try
    End Function

    Public Shared Function funcFromBase64String(ByVal strInput As String) As String
        funcFromBase64String = ""
        Try
            funcFromBase64String = Encoding.Unicode.GetString(Convert.FromBase64String(strInput))
        Catch ex As Exception
            If Debugger.IsAttached Then subLog(String.Concat("funcToBase64String(""", strInput, ") Error: ", ex.ToString))
        End Try
    End Function

    Public Shared Function funcStreamFromString(ByVal strX As String) As MemoryStream
        funcStreamFromString = New MemoryStream
        Dim swX As StreamWriter = New StreamWriter(funcStreamFromString)
        swX.Write(strX)
        swX.Flush()
        funcStreamFromString.Position = 0
    End Function

    Public Shared Function funcStreamToString(ByVal msX As MemoryStream) As String
        funcStreamToString = ""
        Try
            funcStreamToString = Encoding.UTF8.GetString(msX.ToArray)
        Catch ex As Exception
            If Debugger.IsAttached Then subLog("funcStreamToString(<stream>) Error: " & ex.ToString)
        End Try
    End Function

    Public Shared Function funcEncrypt2(ByVal strX As String, ByVal intKey As Integer) As String
        funcEncrypt2 = ""
        Try
            'make sure the key is exactly 16 characters long
            Dim strKey As String = intKey.ToString
            If Len(strKey) > 16 Then
                strKey = Mid(strKey, 1, 16)
            ElseIf Len(strKey) < 16 Then
                Dim rndKey As Random = New Random(17)
                For i As Integer = Len(strKey) + 1 To 16
                    strKey = strKey & CStr(rndKey.Next(0, 10))
                Next
            End If

            Dim rijn As RijndaelManaged = New RijndaelManaged()

            'set the key and vector for the encryption event
            rijn.Key = Encoding.Unicode.GetBytes(strKey)
            rijn.IV = Encoding.Unicode.GetBytes("IV_PLACE")

            'create a MemoryStream so that the process can be done without i/o files
            Dim ms As New MemoryStream

            'create the object that will do the cryptographic transform
            Dim encryptor As ICryptoTransform = rijn.CreateEncryptor()

            Dim cs As CryptoStream = New CryptoStream(ms, encryptor, CryptoStreamMode.Write)

            Dim b() As Byte = Encoding.UTF8.GetBytes(strX)

            'write the byte array data into the crypto stream,
            'which also encrypts the data, and wrote the encrypt
            'data into the MemoryStream
            cs.Write(b, 0, b.Length)

            'flush the last data from the crypto stream
            cs.FlushFinalBlock()

            'get the byte array from the MemoryStream
            Dim bNew() As Byte = ms.ToArray

            'the CLOSE method needs to be called for both
            '1. causes CryptoStream to flush the last block
            '2. closes the stream and releases resources
            ms.Close()
            cs.Close()

            'convert the encrypted data into a string, using base64 so it
            'is not lost in any subsequent binary data/string conversions
            funcEncrypt2 = Convert.ToBase64String(bNew, 0, bNew.Length)
            funcEncrypt2 = funcStringReplace(funcStringReplace(funcStringReplace(funcEncrypt2, "=", ""), "*", "-"), "/", "~")

        Catch ex As Exception
            If Debugger.IsAttached Then
                subLog(String.Concat("funcEncrypt2(""", strX, """, ", CStr(intKey), ") Error: ", ex.ToString))
                Stop
            End If
        End Try
    End Function

    Public Shared Function funcDecrypt2(ByVal strEncrypted As String, ByVal intKey As Integer) As String
        funcDecrypt2 = ""
        Try
            'make sure the key is exactly 16 characters long
            Dim strKey As String = intKey.ToString

            strEncrypted = funcStringReplace(funcStringReplace(strEncrypted, "-", "*"), "~", "/")

            If Len(strEncrypted) Mod 4 <> 0 Then
                Dim lenv As Integer = CInt(Math.Ceiling(Len(strEncrypted) / 4) * 4 - Len(strEncrypted))
                strEncrypted = strEncrypted & New String("="c, lenv)
            End If

            If Len(strKey) > 16 Then
                strKey = Mid(strKey, 1, 16)
            ElseIf Len(strKey) < 16 Then
                Dim rndKey As Random = New Random(17)
                For i As Integer = Len(strKey) + 1 To 16
                    strKey = strKey & CStr(rndKey.Next(0, 10))
                Next
            End If

            Dim rijn As RijndaelManaged = New RijndaelManaged()
            'set the key and vector for the encryption event
            rijn.Key = Encoding.Unicode.GetBytes(strKey)
            rijn.IV = Encoding.Unicode.GetBytes("IV_PLACE")

            'create a MemoryStream so that the data can be done without i/o files
            Dim ms As New MemoryStream

            'create the object that will do the cryptographic transform
            Dim decryptor As ICryptoTransform = rijn.CreateDecryptor()

            Dim cs As CryptoStream = New CryptoStream(ms, decryptor, CryptoStreamMode.Write)

            Try
                'since the data was encrypted with base64 we must decode
                'from base64 to get the original encrypted data, and convert to a byte array
                Dim byteText() As Byte = Convert.FromBase64String(strEncrypted)

                'decrypt the data by writing the data from the byte array
                'into the crypto stream, which decrypts the data when it
                'writes it to the MemoryStream
                cs.Write(byteText, 0, byteText.Length)

                'flush the last data from the crypto stream
                cs.FlushFinalBlock()

                'get the byte array from the MemoryStream
                Dim byteDec() As Byte = ms.ToArray

                'convert the byte array into a string for output
                funcDecrypt2 = Encoding.UTF8.GetString(byteDec, 0, byteDec.Length)
            Finally
                'the CLOSE method needs to be called for both
                '1. causes CryptoStream to flush the last block
                '2. closes the stream and releases resources
                ms.Close()
                cs.Close()
            End Try
        Catch ex As Exception
            If Debugger.IsAttached Then
                subLog(String.Concat("funcDecrypt2(""", strEncrypted, """, ", CStr(intKey), ") Error: ", ex.ToString))
                Stop
            End If
        End Try
    End Function

    Public Shared Sub subGetControls(ByVal ctrlX As Control, ByRef lstCtrl As List(Of Control))
        Try
            'get this control
            lstCtrl.Add(ctrlX)

            'add children
            For Each ctrlChild As Control In ctrlX.Controls
                subGetControls(ctrlChild, lstCtrl)
            Next
        Catch ex As Exception
            subLogErr(ex)
        End Try
    End Sub

    Public Shared Function funcRegexSplitIncludingDelimiter(ByVal strString As String, ByVal strRegEx As String) As ArrayList
        funcRegexSplitIncludingDelimiter = New ArrayList
        Try
            Dim strArray() As String = Regex.Split(strString, strRegEx)
            For i As Integer = 0 To strArray.Length - 1
                strArray(i) = Trim(strArray(i))
                If (i = strArray.Length - 1) OrElse (i Mod 2 = 0) Then
                    Dim intAdded As Integer = funcRegexSplitIncludingDelimiter.Add(strArray(i))
                Else
                    funcRegexSplitIncludingDelimiter.Item(funcRegexSplitIncludingDelimiter.Count - 1) &= strArray(i)
                End If
            Next
        Catch ex As Exception
            If Debugger.IsAttached Then
                Stop
            End If
        End Try
    End Function

    Public Shared Function funcFormatException(ByVal strEx As String) As String
        strEx = funcStringReplace(strEx, "Server stack trace: " & vbCrLf & " ", "")
        strEx = funcStringReplace(strEx, "Exception rethrown at [0]:", "")
        strEx = funcStringReplace(strEx, "--- End of stack trace from previous location where exception was thrown ---", "")
        strEx = funcStringReplace(strEx, "   --- End of stack trace Or previous location where exception was thrown ---", "")
        strEx = funcStringReplace(strEx, " internally at ", "")
        strEx = funcStringReplace(strEx, " at ", "")
        Dim strEx0 As String = strEx
        funcFormatException = strEx0
        Try
            strEx = funcStringReplace(strEx, "[OutOfMemoryException]:", Chr(34))
            strEx = Trim(funcStringReplace(strEx, vbCrLf, Chr(34)))
            Dim lenv As Integer = funcInStr(strEx, "at System.Threading.Monitor.")
            If lenv = -1 Then
                Return strEx0
            End If
            Dim strNew As String = ""
            Dim strFirstLinePrev As String = Trim(Mid(strEx, 1, lenv))
            strEx = Trim(funcStringReplace(strEx, strFirstLinePrev, ""))
            For intCICP As Integer = 0 To 1
                Dim strNewLine As String = ""
                Dim strToExamine As String = strEx
                If intCICP = 1 Then
                    strToExamine = Environment.StackTrace
                End If
                Dim arrayList As ArrayList = New ArrayList(funcSplit(strToExamine, vbCrLf))
                Dim intStart As Integer = 0
                If intCICP = 1 Then
                    intStart = 3
                End If
                For i As Integer = intStart To arrayList.Count - 1
                    Dim partsX() As String = Split(CStr(arrayList.Item(i)), "at ")
                    If partsX.Length = 2 Then
                        Dim partsX2() As String = partsX(1).Split("\"c)
                        If partsX2.Length > 0 Then
                            Dim strBody As String = funcStringReplace(funcStringReplace(partsX2(partsX2.Length - 1), ".off.cs", ""), ".on.cs", "")
                            strBody = funcStringReplace(strBody, " Line ", "")
                            Dim partsZ() As String = partsX(1).Split(":"c)
                            If partsZ.Length > 0 Then
                                Dim strLineAndColumn As String = funcStringReplace(funcStringReplace(funcStringReplace(funcStringReplace(partsZ(partsZ.Length - 1), ".off.cs:", ""), ".on.cs:", ""), "line", ""), "column", ":")
                                If strLineAndColumn.Split(" "c).Length > 1 Then
                                    If strLineAndColumn.Contains(":") Then
                                        strLineAndColumn = String.Concat(strLineAndColumn.Split(" "c)(0), ":", strLineAndColumn.Split(" "c)(1))
                                    End If
                                End If
                                strNewLine = strNewLine & " <- "
                                If Trim(strBody) <> "" Then
                                    strNewLine = String.Concat(strNewLine, Trim(strBody), ":")
                                End If
                                strNewLine = strNewLine & strLineAndColumn
                            End If
                        End If
                    End If
                Next
                If intCICP = 0 Then
                    strNew = strNew & " <- <- "
                End If
                If intCICP = 1 Then
                    If strNewLine = "" Then
                        strNew = strEx
                        Continue For
                    End If
                End If
                strNew = strNew & strNewLine.Trim(" "c)
            Next
            funcFormatException = String.Concat(strFirstLinePrev, vbCrLf, funcStringReplace(funcStringReplace(funcStringReplace(strNew.Trim(" "c), " <- <- ", " <- "), " <- <- ", " <- "), " <- <- ", " <- "))
            funcFormatException = Regex.Replace(funcFormatException, "", "", RegexOptions.IgnoreCase)
            funcFormatException = funcStringReplace(funcStringReplace(funcFormatException, vbCrLf & vbCrLf, vbCrLf), vbCrLf & vbCrLf, vbCrLf)
        Catch ex As Exception
            funcFormatException = strEx0
        End Try
    End Function

    Public Shared Function funcCheckIfUserIsALocalAdmin() As String
        funcCheckIfUserIsALocalAdmin = ""
        If Not My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
            Return ITS_GetLangText("str_USER_IS_NOT_ADMIN")
        End If
    End Function

    Public Shared Function funcGetIP(Optional ByRef strTheMacAddress As String = "") As String
        funcGetIP = ITS_GetLangText("str_negativeIPv4Address")
        Try
            Dim tableAdapters() As Net.NetworkInformation.NetworkInterface = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

            For Each table As Net.NetworkInformation.NetworkInterface In tableAdapters
                If table.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Ethernet Then
                    Dim informations As Net.NetworkInformation.IPInterfaceProperties = table.GetIPProperties()

                    For Each temp As Net.NetworkInformation.IPAddressInformation In informations.UnicastAddresses
                        If temp.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                            If Not Net.IPAddress.IsLoopback(temp.Address) Then
                                funcGetIP = temp.Address.ToString()
                                Exit For
                            End If
                        End If
                    Next

                    If funcGetIP <> ITS_GetLangText("str_negativeIPv4Address") Then
                        strTheMacAddress = table.GetPhysicalAddress().ToString

                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            If Debugger.IsAttached Then
                Stop
            End If
        End Try
    End Function

    Public Shared Sub subLogErr(ByVal ex As Exception, Optional ByVal strLogInfo As String = "")
        Try
            If UCase(My.Application.Info.Title) = ITS_GetLangText("str_uiTitle") Then
                If UCase(ex.Message).Contains(ITS_GetLangText("str_genOutOfMemory2")) Then Exit Sub
            End If
        Catch ex11 As Exception
        End Try
        Dim strEx As String = ""
        Try
            strEx = funcFormatException(ex.ToString)
            subLog(strEx & If(strLogInfo <> "", ITS_GetLangText("str_logInfo_prefix") & strLogInfo, ""))
            If Debugger.IsAttached Then
                If Not funcGetVariableValueBetweenBrackets(strEx).Contains(ITS_GetLangText("str_MNË")) Then
                    If Not funcGetVariableValueBetweenBrackets(strEx).Contains(ITS_GetLangText("str_PIC_C")) Then
                        If UCase(My.Application.Info.Title) <> ITS_GetLangText("str_uiTitle") OrElse
                                Not funcGetVariableValueBetweenBrackets(strEx).Contains(LCase("MCAEvneren")) Then
                            Stop
                        End If
                    End If
                End If
            End If
            If Prop.lstErrors.Count < 500 Then
                Prop.lstErrors.Add(strEx)
            End If
        Catch ex0 As Exception
        End Try
        Try
            My.Application.Log.WriteEntry(strEx)
        Catch ex1 As Exception
        End Try
    End Sub

    Public Shared Function funcXMLUnEscape(ByVal strX As String) As String
        Return funcStringReplace(funcStringReplace(funcStringReplace(funcStringReplace(funcStringReplace(strX, "&lt;", "<"), "&gt;", ">"), "&amp;", "&"), "&#x0;", Chr(0)), "&apos;", Chr(39))
    End Function

End Class
