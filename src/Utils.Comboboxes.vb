Partial Public Class Utils
    Implements IDisposable

#Region " Compress/Decompress "
    Public Shared Function funcCompressFieldsXML(ByVal strXML As String) As String
        Try
            strXML = strXML.Replace(vbCrLf, "").Trim().Replace("<cameras></cameras>", Chr(10) & "<cameras/>")
            strXML = strXML.Replace("<settings></settings>", Chr(10) & "<settings/>")
            strXML = strXML.Replace("<encoder></encoder>", Chr(10) & "<encoder/>")
            strXML = strXML.Replace("<stream></stream>", Chr(10) & "<stream/>")
            strXML = strXML.Replace("<source></source>", Chr(10) & "<source/>")
            strXML = strXML.Replace("<camera></camera>", Chr(10) & "<camera/>")
            strXML = strXML.Replace("<id></id>", Chr(10) & "<id/>")
            strXML = strXML.Replace("<name></name>", Chr(10) & "<name/>")
            strXML = strXML.Replace("<handle></handle>", Chr(10) & "<handle/>")
            strXML = strXML.Replace("<url></url>", Chr(10) & "<url/>")
            strXML = strXML.Replace("<width></width>", Chr(10) & "<width/>")
            strXML = strXML.Replace("<height></height>", Chr(10) & "<height/>")
            strXML = strXML.Replace("<cn></cn>", Chr(10) & "<cn/>")
            strXML = strXML.Replace("<codec></codec>", Chr(10) & "<codec/>")
            strXML = strXML.Replace("<bitrate></bitrate>", Chr(10) & "<bitrate/>")
            strXML = strXML.Replace("<size></size>", Chr(10) & "<size/>")
            strXML = strXML.Replace("<width_ov></width_ov>", Chr(10) & "<width_ov/>")
            strXML = strXML.Replace("<height_ov></height_ov>", Chr(10) & "<height_ov/>")
            strXML = strXML.Replace("<framerate_ov></framerate_ov>", Chr(10) & "<framerate_ov/>")
            strXML = strXML.Replace("<bitrate_ov></bitrate_ov>", Chr(10) & "<bitrate_ov/>")
            strXML = strXML.Replace("<resize_ov></resize_ov>", Chr(10) & "<resize_ov/>")
            strXML = strXML.Replace("<index_ov></index_ov>", Chr(10) & "<index_ov/>")
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
        Return strXML
    End Function
    Public Shared Function funcDecompressFieldsXML(ByVal strXML As String) As String
        Try
            strXML = strXML.Replace(Chr(10) & "<name/>", "<name></name>")
            strXML = strXML.Replace(Chr(10) & "<handle/>", "<handle></handle>")
            strXML = strXML.Replace(Chr(10) & "<url/>", "<url></url>")
            strXML = strXML.Replace(Chr(10) & "<width/>", "<width></width>")
            strXML = strXML.Replace(Chr(10) & "<height/>", "<height></height>")
            strXML = strXML.Replace(Chr(10) & "<cn/>", "<cn></cn>")
            strXML = strXML.Replace(Chr(10) & "<codec/>", "<codec></codec>")
            strXML = strXML.Replace(Chr(10) & "<bitrate/>", "<bitrate></bitrate>")
            strXML = strXML.Replace(Chr(10) & "<size/>", "<size></size>")
            strXML = strXML.Replace(Chr(10) & "<width_ov/>", "<width_ov></width_ov>")
            strXML = strXML.Replace(Chr(10) & "<height_ov/>", "<height_ov></height_ov>")
            strXML = strXML.Replace(Chr(10) & "<framerate_ov/>", "<framerate_ov></framerate_ov>")
            strXML = strXML.Replace(Chr(10) & "<bitrate_ov/>", "<bitrate_ov></bitrate_ov>")
            strXML = strXML.Replace(Chr(10) & "<resize_ov/>", "<resize_ov></resize_ov>")
            strXML = strXML.Replace(Chr(10) & "<index_ov/>", "<index_ov></index_ov>")
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
        Return strXML
    End Function
#End Region
    Public Shared Function funcValidateEK(ByVal strEK As String _
                                          , ByRef strIP As String) As Integer
        Dim intValidateEKReturn As Integer = -1

        Try

            If (strEK = "") Then
                intValidateEKReturn = 0
                Exit Try
            End If

            strEK = Utils.funcBase64Decode(Mid(strEK, 3))
            If (strEK = "") Then
                intValidateEKReturn = -10
                Exit Try
            End If

            If Not (Split(strEK, "|").Length = 4) Then
                intValidateEKReturn = -20
                Exit Try
            End If

            If Not (IsNumeric(Split(strEK, "|")(0))) Then
                intValidateEKReturn = -25
                Exit Try
            End If

            strIP = Split(strEK, "|")(1)
        Catch ex As Exception
            intValidateEKReturn = -30
            Utils.subLogErr(ex, "")
        End Try
        Return intValidateEKReturn
    End Function
    ''' <summary>
    ''' Get Combobox SelectedText
    ''' </summary>
    ''' <param name="cbX">Combobox</param>
    <DebuggerStepThrough>
    Public Shared Function funcGetComboboxSelectedText(ByVal cbX As System.Windows.Forms.ComboBox)
        'Return: String
        Dim strX As String = ""
        Try
            If (cbX.Items.Count > 0) Then
                If (cbX.SelectedItem IsNot Nothing) Then
                    strX = Utils.funcGetComboboxItemText(cbX.SelectedItem)
                End If
            End If
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
        Return strX
    End Function
    ''' <summary>
    ''' Get Combobox SelectedValue
    ''' </summary>
    ''' <param name="cbX">Combobox</param>
    <DebuggerStepThrough>
    Public Shared Function funcGetComboboxSelectedValue(ByVal cbX As System.Windows.Forms.ComboBox, Optional ByVal strReturnValueIfNull As String = "")
        'Return: String
        Dim strX As String = ""
        Try
            If (cbX.Items.Count > 0) Then
                If (cbX.SelectedItem IsNot Nothing) Then
                    strX = CStr(Utils.funcGetComboboxItemValue(cbX.SelectedItem))
                    If (strX = "") Then
                        strX = Utils.funcGetComboboxItemText(cbX.SelectedItem)
                    End If
                End If
            End If
            If (strX = "") Then
                strX = strReturnValueIfNull
            End If
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
        Return strX
    End Function

    ''' <summary>
    ''' Get Combobox SelectedTag
    ''' </summary>
    ''' <param name="cbX">Combobox</param>
    <DebuggerStepThrough>
    Public Shared Function funcGetComboboxSelectedTag(ByVal cbX As System.Windows.Forms.ComboBox)
        'Return: Object
        Dim objX As Object = Nothing
        Try
            If (cbX.Items.Count > 0) Then
                If (cbX.SelectedItem IsNot Nothing) Then
                    objX = Utils.funcGetComboboxItemTag(cbX.SelectedItem)
                End If
            End If
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
        Return objX
    End Function
    ''' <summary>
    ''' Get Combobox SelectedTag2
    ''' </summary>
    ''' <param name="cbX">Combobox</param>
    Public Shared Function funcGetComboboxSelectedTag2(ByVal cbX As System.Windows.Forms.ComboBox)
        'Return: Object
        Dim objX As Object = Nothing
        Try
            If (cbX.Items.Count > 0) Then
                If (cbX.SelectedItem IsNot Nothing) Then
                    objX = Utils.funcGetComboboxItemTag2(cbX.SelectedItem)
                End If
            End If
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
        Return objX
    End Function

    ''' <summary>
    ''' Select Combobox Item By Value
    ''' </summary>
    Public Shared Sub subSelectComboboxItemByValue(ByRef cbX As System.Windows.Forms.ComboBox, ByVal strItemValue As String)
        Try
            Dim intID As Integer = -1
            For intID = 0 To cbX.Items.Count - 1 Step +1
                If (Utils.funcToString(Utils.funcGetComboboxItemValue(cbX.Items(intID))) = Utils.funcToString(strItemValue)) Then
                    cbX.SelectedIndex = intID
                    Exit For
                End If
            Next
            If (intID = cbX.Items.Count) Then
                If Debugger.IsAttached Then
                    Debugger.Break()
                End If
            End If
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Select Combobox ItemByTag2
    ''' </summary>
    Public Shared Sub subSelectComboboxItemByTag2(ByRef cbX As System.Windows.Forms.ComboBox, ByVal strTag2 As String)
        Try
            Dim intID As Integer = -1
            For intID = 0 To cbX.Items.Count - 1 Step +1
                If (Utils.funcToString(Utils.funcGetComboboxItemTag2(cbX.Items(intID))) = Utils.funcToString(strTag2)) Then
                    cbX.SelectedIndex = intID
                    Exit For
                End If
            Next
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Select Combobox Item By Text And Value
    ''' </summary>
    <DebuggerStepThrough>
    Public Shared Sub subSelectComboboxItemByTextAndValue(ByRef cbX As System.Windows.Forms.ComboBox, ByVal strItemText As String, ByVal strItemValue As String)
        Try
            If (strItemValue = "") Then
                strItemValue = strItemText
            End If
            For intI As Integer = 0 To cbX.Items.Count - 1 Step +1
                Dim cbiX As ComboboxItem = CType(cbX.Items(intI), ComboboxItem)
                If (Utils.funcToString(Utils.funcGetComboboxItemText(cbiX)) = Utils.funcToString(strItemText)) Then
                    If (Utils.funcToString(Utils.funcGetComboboxItemValue(cbiX)) = Utils.funcToString(strItemValue)) Then
                        cbX.SelectedIndex = intI
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Select Combobox Item By Text, Value And Tag
    ''' </summary>
    <DebuggerStepThrough>
    Public Shared Sub subSelectComboboxItemByTextValueAndTag(ByRef cbX As System.Windows.Forms.ComboBox, ByVal strItemText As String, ByVal strItemValue As String, ByVal strItemTag As String)
        Try
            If (strItemValue = "") Then
                strItemValue = strItemText
            End If
            For I As Integer = 0 To cbX.Items.Count - 1 Step +1
                Dim cbiX As ComboboxItem = CType(cbX.Items(I), ComboboxItem)
                If (Utils.funcToString(Utils.funcGetComboboxItemText(cbiX)) = Utils.funcToString(strItemText)) Then
                    If (Utils.funcToString(Utils.funcGetComboboxItemValue(cbiX)) = Utils.funcToString(strItemValue)) Then
                        If (Utils.funcToString(Utils.funcGetComboboxItemTag(cbiX)) = Utils.funcToString(strItemTag)) Then
                            cbX.SelectedIndex = I
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Utils.subLogErr(ex, "")
        End Try
    End Sub

#Region " Rob CRC "
    Public Shared Function funcRobCRC(ByVal strFnP As String) As String
        'Return: String
        Dim boolSucceded As Boolean = False
        Dim strReturnValue As String = ""
        Dim longFileLenght As Long = 0
        Try
            If Not (System.IO.File.Exists(strFnP)) Then
                Return ""
            End If
            longFileLenght = FileLen(strFnP)
            If (longFileLenght <= 0) Then
                strReturnValue = "00000000" & longFileLenght.ToString("0000000000")
                Exit Try
            End If

            Dim longStep As Integer = 0
            Using fs As System.IO.FileStream = System.IO.File.Open(strFnP, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                For intBlockSizeCounter As Integer = 1 To 4 Step +1
                    Dim intBlockSizeCounter2 As Integer = intBlockSizeCounter + 4
                    If (intBlockSizeCounter = 1) Then
                        intBlockSizeCounter2 = 5
                    ElseIf (intBlockSizeCounter = 2) Then
                        intBlockSizeCounter2 = 6
                    End If
                    If (longFileLenght < 200) Then
                        intBlockSizeCounter2 = 1
                    End If

                    Dim longTotalNumOfBlocks As Long = 0
                    Dim longIntervalStart As Long = 0
                    Dim longIntervallLen As Long = 0
                    Try
                        longTotalNumOfBlocks = CType((CType(longFileLenght / 20 * intBlockSizeCounter, Double) - CType(longFileLenght / 1000, Double)), Long)
                        longIntervalStart = CType(longTotalNumOfBlocks + longFileLenght / 30 - 500, Long)
                        longIntervallLen = CType(CType(longIntervalStart - longTotalNumOfBlocks, Double) / intBlockSizeCounter2, Long)
                    Catch exEx As Exception
                        If Debugger.IsAttached Then
                            Debugger.Break()
                        End If
                        Throw New Exception(exEx.ToString)
                    End Try
                    If (longIntervallLen = 0) Then
                        longIntervallLen = CType(CType(longIntervalStart - longTotalNumOfBlocks, Double) / 2, Long)
                        If (longIntervallLen = 0) Then
                            longIntervallLen = 1
                        End If
                    End If
                    If (longIntervalStart <= longTotalNumOfBlocks) Then
                        longTotalNumOfBlocks = 0
                        longIntervalStart = longFileLenght - 1
                        longIntervallLen = 1
                    End If

                    For I As Long = longTotalNumOfBlocks To longIntervalStart Step longIntervallLen
                        Dim srFSByte(3) As Byte
                        Try
                            Dim Result As Long = fs.Seek(I, System.IO.SeekOrigin.Begin)
                            Dim readCount As Integer = fs.Read(srFSByte, 0, 4)
                        Catch ex As Exception
                            If Debugger.IsAttached Then
                                Debugger.Break()
                            End If
                        End Try

                        longStep = longStep + srFSByte(0)
                        If (longStep > 1000) Then
                            strReturnValue = strReturnValue & Hex(longStep)
                            longStep = 0
                        End If
                        ReDim srFSByte(0)
                    Next
                    strReturnValue = strReturnValue & Hex(longStep)
                Next
            End Using
        Catch ex As Exception
            boolSucceded = False
            Utils.subLogErr(New Exception("Error: Function funcRobCRC() - Error Occured While Running a Task - " & vbCrLf & "File Name: " & strFnP _
                                       & vbCrLf & ex.ToString), "")
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try
        If (boolSucceded = False) Then
            If Len(strReturnValue) < 8 OrElse Len(strReturnValue) > 10 Then
                Utils.subLogErr(New Exception("Error: funcRobCRC(): Length of CRC is wrong! " & Len(strReturnValue) _
                                           & ": While calculating CRC Hex Code of [  " & strReturnValue & " ] from [ " & strFnP), "")
                If Debugger.IsAttached Then
                    Debugger.Break()
                End If
            End If
        End If
        Return (strReturnValue & longFileLenght.ToString("0000000000"))
    End Function

    Public Shared Function funcGetDataFileFnPFromMP4FnP(ByVal strMP4FNP) As String
        'Return: String
        Dim strPath As String = System.IO.Path.GetDirectoryName(CStr(strMP4FNP))
        Dim strFileName As String = System.IO.Path.GetFileName(CStr(strMP4FNP))
        Dim stestrFileNameCutTuple3 As String = strFileName.Split("_"c)(0)
        Dim strFileCutTuple3V2Name As String = stestrFileNameCutTuple3.Split("."c)(0)

        Return Utils.funcCombinePath(strPath, strFileCutTuple3V2Name, "", "", "", "", "")
    End Function
    Public Shared Function funcGetDualFnPFromSingle(ByVal strMP4FNP1 As Object) As String
        Return If(Utils.funcToString(strMP4FNP1).Contains("_HD"),
               Utils.funcChangeFileExtension(Utils.funcToString(strMP4FNP1), "_HD", False) & "_HR.mp4",
               Utils.funcChangeFileExtension(Utils.funcToString(strMP4FNP1), ".mp4", False) & "_HD.mp4")
    End Function

#End Region

    Public Shared Sub subLog(ByVal strX As String)
        If (strX.StartsWith(vbCr)) Then
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End If
        Dim strTEMPFileFnP As String
        Dim dtNow As DateTime = Now
        Console.WriteLine(dtNow.ToString("HH:mm:ss.fff") & " :  " & strX)
        Dim strLogFileFnP As String = Utils.funcLogFileFnP2()
        Dim strLogSubFolder As String = "Logs"
        dtNow = Now
        strTEMPFileFnP = Utils.funcCombinePath(strLogFileFnP, strLogSubFolder, dtNow.ToString("yyyy-MM-dd") & "_LogFile.txt", "", "", "", "")
        dtNow = Now
        strX = dtNow.ToString("yyyy-MM-dd HH:mm:ss.fff") & " :  " & strX
        If Not (Utils.funcTestOnlineFlag() = True) Then
            strX = Utils.funcReplaceCRLFbyRN(strX, 4)
        End If

        Try
            My.Computer.FileSystem.WriteAllText(strTEMPFileFnP, strX & vbCrLf, True, System.Text.Encoding.UTF8)
        Catch ex As Exception
        End Try
    End Sub


    Public Shared Sub subDisableFontScaling(ByVal frmX As System.Windows.Forms.Form)
        Try
            frmX.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            frmX.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub subDisableFontScaling(ByVal ucX As System.Windows.Forms.UserControl)
        Try
            ucX.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            ucX.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Catch ex As Exception
        End Try
    End Sub


    Public Shared Function funcGetVersion() As String
        Return FileVersionInfo.GetVersionInfo(Utils.funcCombinePath(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "SynoNor.exe", "", "", "", "", "")).FileVersion
    End Function

#Region " Encrypt / Decrypt Functions (Legacy)"
    ''' <summary>
    ''' Encrypt Legacy
    ''' </summary>
    ''' <param name="intOffset">Default=0</param>
    Public Shared Function funcEncrypt_Legacy(ByVal strEncriptThis As String, Optional ByVal intOffset As Integer = 0) As String
        'Return: String

        If (strEncriptThis Is Nothing OrElse Trim(strEncriptThis) = String.Empty) Then
            Return ""
        End If

        Dim strResult As String = ""

        Try
            Dim boolCharUnicodeIsNotNull As Boolean = Utils.funcContainsUnicodeText_ForFuncEncryptOnly(strEncriptThis)

            Dim rndKey As System.Random
            Dim strKey As String
            Dim longTotal As Long
            For I As Long = 0 To Len(strEncriptThis) - 1 Step +1
                If (longTotal > 2000) Then
                    Exit For
                End If
                longTotal = longTotal + Asc(strEncriptThis.Substring(CInt(I), 1))
            Next
            longTotal = longTotal + intOffset
            rndKey = New System.Random(CInt(longTotal))
            strKey = Utils.funcToBase64_ForFuncEncryptOnly(longTotal)
            If (boolCharUnicodeIsNotNull = False) Then
                For I As Long = 0 To Len(strEncriptThis) - 1 Step +1
                    Dim intRange As Long = rndKey.Next(1, 40)
                    Dim intTemp As Integer = CInt(Asc(strEncriptThis.Substring(CInt(I), 1)) + intRange)
                    strResult = strResult & Utils.funcToBase64_ForFuncEncryptOnly(intTemp)
                Next
            Else
                Dim bytes As Byte() = System.Text.Encoding.Unicode.GetBytes(strEncriptThis)

                For Each bytesA As Byte In bytes
                    Dim intRange As Long = rndKey.Next(1, 2)
                    strResult = strResult & Utils.funcToBase64_ForFuncEncryptOnly(bytesA + intRange)
                Next
            End If
            strResult = strKey & vbCr & strResult
            If (boolCharUnicodeIsNotNull = True) Then
                strResult = "=" & strResult
            End If

        Catch ex As Exception
            Throw
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Decript Legacy
    ''' </summary>
    ''' <param name="intOffset">Default=0</param>
    Public Shared Function funcDecrypt_Legacy(ByVal strDecriptThis As String, Optional ByVal intOffset As Integer = 0) As String
        If (strDecriptThis Is Nothing OrElse Trim(strDecriptThis) = String.Empty) Then
            Return ""
        End If

        Dim bytes As New System.Collections.Generic.List(Of Byte)
        Dim strResult As String = ""
        Try
            Dim boolUnicodeIsSelected As Boolean = False

            If (strDecriptThis.Substring(0, 1) = "=") Then
                boolUnicodeIsSelected = True
                strDecriptThis = Utils.funcTrimStart(strDecriptThis, "=", True)
                If (Trim(strDecriptThis) = "") Then
                    Return ""
                End If
            End If

            If (strDecriptThis.IndexOf("N") = Len(strDecriptThis) - 1) Then
                strDecriptThis = strDecriptThis.Substring(0, Len(strDecriptThis) - 1)
            End If

            Dim strSplitChar As String = vbCr
            If (strDecriptThis.Contains(vbLf) And strDecriptThis.Contains(vbCr) = False) Then
                strSplitChar = vbLf
            End If
            If Not (Trim(strDecriptThis) = String.Empty) Then
                If (Len(Trim(strDecriptThis)) > 34 And strDecriptThis.Contains(strSplitChar) And InStr(strDecriptThis, strSplitChar) < Len(strDecriptThis)) Then
                    Dim enKey As String = strDecriptThis.Substring(0, strDecriptThis.IndexOf(strSplitChar)).Replace(strSplitChar, "")
                    strDecriptThis = strDecriptThis.Substring(3, Len(strDecriptThis) - 3)
                    Dim strKey As String = Utils.funcBase64Decode(enKey)
                    If Not (IsNumeric(strKey)) Then
                        If Debugger.IsAttached Then
                            Debugger.Break()
                        End If
                    Else

                        Dim longTotal As Long = CLng(strKey)
                        Dim rndKey As System.Random = New System.Random(CInt(longTotal))
                        If Not (Len(strDecriptThis) Mod 2 = 0) Then
                            Return ""
                        End If

                        For I As Long = 0 To Len(strDecriptThis) - 1 Step +2
                            Dim longA As Long = CLng(Utils.funcBase64Decode(strDecriptThis.Substring(CInt(I), 2)))
                            Dim longB As Long = rndKey.Next(1, If(boolUnicodeIsSelected = True, 2, 40))
                            Dim longC As Long = longA - longB
                            If (longC >= 32 And longC <= 255) Then
                                If Not (boolUnicodeIsSelected = True) Then
                                    strResult = strResult & ChrW(CInt(longC))
                                Else
                                    bytes.Add(CByte(longC))
                                End If
                            Else
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            If (boolUnicodeIsSelected = True) Then
                'convert the List to an Array:
                Dim newArray(bytes.Count - 1) As Byte
                For I As Integer = 0 To bytes.Count - 1 Step +1
                    newArray(I) = bytes(I)
                Next

                strResult = System.Text.Encoding.Unicode.GetString(newArray)
            End If
        Catch ex As Exception
            Throw
        End Try

        Return strResult
    End Function
    Public Shared Function funcContainsUnicodeText_ForFuncEncryptOnly(ByVal strX As String) As Boolean
        'Return: Boolean
        Dim boolCharUnicodeIsNotNull As Boolean = False
        Dim intI As Integer = 0

        Dim bytes As Byte() = System.Text.Encoding.Unicode.GetBytes(strX)
        For Each bytesA As Integer In bytes
            If (intI Mod 2 = 1) Then
                If (bytesA <> 0) Then
                    boolCharUnicodeIsNotNull = True
                    Exit For
                End If
            ElseIf (bytesA >= 128) Then
                boolCharUnicodeIsNotNull = True
                Exit For
            End If
            intI = intI + 1
        Next

        Return boolCharUnicodeIsNotNull
    End Function
    Public Shared Function funcToBase64_ForFuncEncryptOnly(ByVal intDecimalNumber As Long) As String
        'Return: String
        Dim strKey As String = ""
        If (intDecimalNumber >= 16129) Then
            Return ""
        End If

        If (intDecimalNumber = 0) Then
            Return ""
        End If

        Dim strChars As String = "AEIOUYPSDFGHJKLZXCVBNMQWaeioupsdfghjklzxcvbnmqw1234567890"
        Dim intIntD As Long = CLng(Fix(intDecimalNumber / 126))
        If (intIntD = 0) Then
            strKey = "A"
        Else
            strKey = strChars.Substring(CInt(intIntD), 1)
        End If

        Dim longR As Long = intDecimalNumber - intIntD * 126
        If (longR = 0) Then
            strKey = strKey & "A"
        Else
            strKey = strKey & strChars.Substring(CInt(longR), 1)
        End If

        Return strKey
    End Function
#End Region

End Class
