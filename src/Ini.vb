''' <summary>
''' Reads Ini.txt from the application's startup folder line by line and stores the settings it
''' recognizes in shared fields that the rest of the program reads. Keys are matched without regard
''' to case anywhere in a line, so a later matching line overwrites an earlier one. A missing file
''' leaves every field at its default. Any exception goes to subLogErr and ends parsing, keeping
''' whatever values were already set.
''' </summary>
Public Class Ini

    Public Shared SERVER_URL As String = ""
    Public Shared AUTO_AUTH As Boolean = False


    Public Shared AUDIO_SYNC_ADJUSTMENT As String = ""


    Public Shared WORKING_FOLDER As String = ""

    Public Shared Sub subParseIni()
        Try
            If My.Computer.FileSystem.FileExists(IO.Path.Combine(Application.StartupPath, "Ini.txt")) Then
                ' File number 1 is shared with the EOF, LineInput and FileClose calls below, and
                ' LockWrite lets other readers open Ini.txt during parsing but not write it.
                FileOpen(1, IO.Path.Combine(Application.StartupPath, "Ini.txt"), OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
                Do Until EOF(1)
                    Dim LINE As String = LineInput(1)


                    LINE.Trim()

                    If LINE.ToUpper.Trim.Contains("SERVER_URL=") Then
                        ' CompareMethod.Text removes the key whatever its case, so "server_url=abc
                        ' " yields "abc".
                        SERVER_URL = Replace(LINE, "SERVER_URL=", "", 1, -1, CompareMethod.Text).Trim()
                    ElseIf LINE.ToUpper.Trim.Replace(".", "").Contains("AUTO_AUTH=") OrElse LINE.ToUpper.Trim.Replace(".", "").Contains("AUTO-AUTH=") Then
                        ' Any value that doesn't end in FALSE turns this on, so "AUTO_AUTH=0"
                        ' gives True.
                        AUTO_AUTH = Not LINE.ToUpper.Trim.EndsWith("=FALSE")
                    ElseIf LINE.ToUpper.Trim.Replace(".", "").Contains("AUDIO_SYNC_ADJUSTMENT=") Then
                        ' Only a numeric remainder is stored, so "=-120" stores "-120" while
                        ' "=abc" keeps the previous value.
                        If IsNumeric(LINE.ToUpper.Trim.Replace("AUDIO_SYNC_ADJUSTMENT=", "")) Then
                            AUDIO_SYNC_ADJUSTMENT = LINE.ToUpper.Trim.Replace("AUDIO_SYNC_ADJUSTMENT=", "")

                        End If
                    ElseIf LINE.ToUpper.Trim.Replace(".", "").Contains("WORKING_FOLDER".ToUpper) Then

                        WORKING_FOLDER = GetBetWeenString(LINE.Trim, "WORKING_FOLDER", True)
                        WORKING_FOLDER = GetBetWeenString(WORKING_FOLDER.Trim, "<", True).Trim

                        ' A value that doesn't end in "[" is discarded.
                        If Not WORKING_FOLDER.ToUpper.EndsWith("[".ToUpper) Then
                            WORKING_FOLDER = ""
                        End If



                        If Not WORKING_FOLDER.Contains("") Then
                            If WORKING_FOLDER.IndexOf(":") <> 1 Then
                                WORKING_FOLDER = ""
                            End If

                        End If

                        If WORKING_FOLDER <> "" Then
                            If Not WORKING_FOLDER.EndsWith("1") Then
                                WORKING_FOLDER = WORKING_FOLDER & "1"
                            End If
                        End If

                    End If

                Loop

                FileClose(1)
            End If
        Catch ex As Exception
            ' The exception is logged and not rethrown, so callers can't tell that parsing stopped
            ' part way.
            Call subLogErr(ex, "")


        End Try
    End Sub

End Class
