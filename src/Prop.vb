' Holds process-wide settings as shared fields and works out file system locations only when first
' needed. Each path property builds its value on the first read, while its backing string is
' empty, stores it, and returns the stored string afterwards. Tool executables are found under the
' application startup folder. Data and resource folders live under the common application data
' folder; missing folders are created and creation errors are ignored. Two site flags classify
' SAASSiteName once and keep the answer, so that field must be set before either flag is first
' read.
Imports System.IO

Public Class Prop
    Public Shared RTMPLiveBroadcastURL_Internal As String = String.Empty

    ''' <summary>
    ''' These backing fields are public, so assigning a non-empty value overrides the default tool
    ''' location, and an empty string makes the next read rebuild it.
    ''' </summary>
    Public Shared strOBSExecutablePath As String = String.Empty
    Public Shared strFFMPEGFnP As String = String.Empty
    Public Shared strMOOVFnP As String = String.Empty

    Public Shared Random As New Random
    Public Shared MyIP As String = String.Empty
    Public Shared EncoderKey As String = String.Empty
    Public Shared UserCanAutoAuth As Boolean = False
    Public Shared FieldsDataset As DataSet = Nothing
    Public Shared ID As String = String.Empty
    Public Shared ReportingErrors As Boolean = False
    Public Shared lstErrors As New List(Of String)
    Public Shared CategoryNameSingle As String = ""
    Public Shared CategoryNamePlural As String = ""

    ''' <summary>
    ''' Resolves to the 64-bit OBS executable inside the encoder folder next to the running program;
    ''' nothing checks that the file exists.
    ''' </summary>
    Public Shared ReadOnly Property OBSExecutablePath As String
        Get
            If strOBSExecutablePath = "" Then
                strOBSExecutablePath = funcCombinePath(Application.StartupPath, "Encoder v4\OBS Studio\bin\64bit\obs64.exe")
                subLog("OBSExecutablePath" & strOBSExecutablePath)
            End If

            Return strOBSExecutablePath
        End Get
    End Property
    Public Shared ReadOnly Property FFMPEGFnP As String
        Get
            If strFFMPEGFnP = "" Then
                strFFMPEGFnP = funcCombinePath(Application.StartupPath, "Encoder v4\ffmpeg\bin\64bit\ffmpeg.exe")
            End If

            Return strFFMPEGFnP
        End Get
    End Property
    Public Shared ReadOnly Property MOOVFnP As String
        Get
            If strMOOVFnP = "" Then
                strMOOVFnP = funcCombinePath(Application.StartupPath, "Encoder v4\ffmpeg\qt-faststart.exe")
            End If

            Return strMOOVFnP
        End Get
    End Property

    Private Shared strBaseMP4Path As String = String.Empty
    ''' <summary>
    ''' Builds the recording folder from the common application data folder. For example,
    ''' "C:\ProgramData" becomes "C:\ProgramData\", then "C:\ProgramData\Encoder v4\" if that folder
    ''' exists, then "C:\ProgramData\Encoder v4\MP4 DATA\" once that subfolder exists or can be
    ''' created. The setter stores its value as given, and only an empty value makes the next read
    ''' rebuild it.
    ''' </summary>
    Public Shared Property BaseMP4Path As String
        Get
            If strBaseMP4Path = "" Then

                strBaseMP4Path = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

                If Not strBaseMP4Path.EndsWith("\") Then
                    strBaseMP4Path &= "\"
                End If

                ' A trailing "Portable Executables\" or "bin\" segment is replaced with a single
                ' separator.
                If strBaseMP4Path.ToLower.EndsWith("Portable Executables\".ToLower) Then
                    strBaseMP4Path = Replace(strBaseMP4Path, "Portable Executables\", "\")
                ElseIf strBaseMP4Path.ToLower.EndsWith("bin\".ToLower) Then
                    strBaseMP4Path = Replace(strBaseMP4Path, "bin\", "\")
                End If

                ' The versioned encoder folder takes priority over the plain one; if neither
                ' exists, the path stays at the data folder itself.
                If Directory.Exists(strBaseMP4Path & "Encoder v4") Then
                    strBaseMP4Path &= "Encoder v4\"
                ElseIf Directory.Exists(strBaseMP4Path & "Encoder\") Then
                    strBaseMP4Path &= "Encoder\"
                End If

                ' If creation fails, the exception is ignored, and the next check then leaves "MP4
                ' DATA\" off the path.
                If Not Directory.Exists(strBaseMP4Path & "MP4 DATA\") Then
                    Try
                        Dim x = Directory.CreateDirectory(strBaseMP4Path & "MP4 DATA\")
                    Catch ex As Exception
                    End Try

                End If


                If Directory.Exists(strBaseMP4Path & "MP4 DATA\") Then
                    strBaseMP4Path &= "MP4 DATA\"
                End If

                strBaseMP4Path = strBaseMP4Path
                subLog("BaseMP4Path" & strBaseMP4Path)

            End If

            ' The stored value goes through CorrectTrailingChar on every read, and a result still
            ' ending in "Portable Executables\" is returned as empty.
            Dim myReturn = CorrectTrailingChar(strBaseMP4Path)

            If myReturn.ToLower.EndsWith("Portable Executables\".ToLower) Then
                myReturn = ""
            End If

            Return myReturn
        End Get
        Set(ByVal value As String)
            strBaseMP4Path = value
        End Set
    End Property

    ''' <summary>
    ''' 0 means not yet evaluated, 1 means the site matched and -1 means it did not. The first read
    ''' fixes the answer, so later changes to SAASSiteName have no effect, and a read before the
    ''' name is set stores -1.
    ''' </summary>
    Private Shared TriStatebROB As TriState = 0
    ''' <summary>
    ''' True only for four exact, case-sensitive site names.
    ''' </summary>
    Public Shared ReadOnly Property IsRestrictedOwner As Boolean
        Get
            If TriStatebROB = 0 Then
                Dim strMeClassName As String = SAASSiteName

                If strMeClassName = "Maple Ridge Campus" Then
                    TriStatebROB = 1
                ElseIf strMeClassName = "Harbour View Academy" Then
                    TriStatebROB = 1
                ElseIf strMeClassName = "Cedar Point College" Then
                    TriStatebROB = 1
                ElseIf strMeClassName = "Silver Lake Institute" Then
                    TriStatebROB = 1
                Else
                    TriStatebROB = -1
                End If

            End If

            Return TriStatebROB = 1
        End Get
    End Property
    Private Shared TriStatebTIM As TriState = 0
    ''' <summary>
    ''' Uses the same cached three-state scheme as IsRestrictedOwner and is true only for two exact
    ''' site names.
    ''' </summary>
    Public Shared ReadOnly Property IsTimEnabled As Boolean
        Get
            If TriStatebTIM = 0 Then
                Dim strMeClassName As String = SAASSiteName
                If strMeClassName = "Oak Valley School" Then
                    TriStatebTIM = 1
                ElseIf strMeClassName = "Pine Hill University" Then
                    TriStatebTIM = 1
                Else
                    TriStatebTIM = -1
                End If
            End If

            Return TriStatebTIM = 1
        End Get
    End Property
    Public Shared RTMPServerHostname As String = String.Empty
    Public Shared DynamicStreamingAvailable = False

    Private Shared ResourcesPath_Internal As String = ""
    ''' <summary>
    ''' Defaults to an "Originals" folder inside a "Resources" folder under common application data,
    ''' creating each level in turn. Creation failures are ignored, so the returned path may not
    ''' exist.
    ''' </summary>
    Public Shared Property ResourcesPath As String
        Set(value As String)
            ResourcesPath_Internal = value
        End Set
        Get
            If ResourcesPath_Internal = "" Then

                ResourcesPath_Internal = funcCombinePath(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SynoNor", "Resources")

                If Not Directory.Exists(ResourcesPath_Internal) Then
                    Try
                        Dim _IODirectoryInfo = Directory.CreateDirectory(ResourcesPath_Internal)
                    Catch ex As Exception
                    End Try

                End If

                ResourcesPath_Internal = funcCombinePath(ResourcesPath_Internal, "Originals")

                If Not Directory.Exists(ResourcesPath_Internal) Then
                    Try
                        Dim _IODirectoryInfo = Directory.CreateDirectory(ResourcesPath_Internal)
                    Catch ex As Exception
                    End Try

                End If

                subLog("ResourcesPath" & ResourcesPath_Internal)
            End If



            Return ResourcesPath_Internal
        End Get
    End Property

    Private Shared OBSSettingsPath_Internal As String = String.Empty
    ''' <summary>
    ''' Points at the OBS settings folder in the current user's roaming application data; nothing is
    ''' created or checked.
    ''' </summary>
    Public Shared ReadOnly Property OBSSettingsPath As String
        Get
            If OBSSettingsPath_Internal = "" Then

                OBSSettingsPath_Internal = funcCombinePath(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Obs-Studio")

                subLog("OBSSettingsPath" & OBSSettingsPath_Internal)
            End If

            Return OBSSettingsPath_Internal
        End Get
    End Property

    Public Shared fffffFMSPort As String = String.Empty

    Public Shared SAASSiteName As String = String.Empty
    Public Shared SiteID As String = String.Empty
    Public Shared DoNotCheckForEncoderUpdates As Boolean = False
    Public Shared OwnerName As String = String.Empty
    Public Shared OwnerFullName As String = String.Empty
    Public Shared CurrentQueueItem As QueueItem

    Private Shared IPList_Internal As String = ""
    ''' <summary>
    ''' Fetched from funcGetIPList on the first read. If that call returns an empty string, it is
    ''' repeated on each read, and a non-empty value assigned here is kept until it is replaced.
    ''' </summary>
    Public Shared Property IPList As String
        Get
            If IPList_Internal = "" Then
                IPList_Internal = funcGetIPList()
            End If

            Return IPList_Internal
        End Get
        Set(value As String)
            IPList_Internal = value
        End Set
    End Property

    Public Shared CurrentlyAuthenticatedDomainAndUsername As String = ""
End Class
