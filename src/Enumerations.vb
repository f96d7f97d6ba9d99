''' <summary>
''' Source ID for record
''' </summary>
Public Enum SourceID
    ''' <summary>
    ''' A generic entry which isn't known. Should never appear!
    ''' </summary>
    Unknown = 0
    ''' <summary>
    ''' Record recorded using application's live encoder
    ''' </summary>
    ''' <remarks>When converting details are received they will come from source
    ''' 2 - App Convert Local</remarks>
    AppLive
    ''' <summary>
    ''' Record uploaded/recorded on a non Galbevan Web Client (e.g. Z80 Machine) and converted using local application's converter
    ''' </summary>
    AppConvertLocal
    ''' <summary>
    ''' Record uploaded/recorded on a non Galbevan Web Client (e.g. Z80 Machine) and converted using web app's converter
    ''' </summary>
    AppConvertRemote
    ''' <summary>
    ''' Record uploaded from the web using the Web Uploader
    ''' </summary>
    WebUpload
    ''' <summary>
    ''' Record uploaded from an Android phone or tablet
    ''' </summary>
    AndroidMobileUpload
    ''' <summary>
    ''' Record uploaded from an Apple phone or tablet
    ''' </summary>
    AppleMobileUpload
    ''' <summary>
    ''' Record imported from Youtube
    ''' </summary>
    YouTube
    ''' <summary>
    ''' Record imported from the DVBT
    ''' </summary>
    DVBT
    ''' <summary>
    ''' Record imported manually
    ''' </summary>
    Imported
End Enum
''' <summary>
''' Origin of the recording (live/convert (local/remote))
''' </summary>
Public Enum ConverterType
    ''' <summary>
    ''' Converter core - do not set this to live
    ''' </summary>
    Core = 0
    AppRemotePostProcess = 3
    AppLocal = 4
    DTTVLocal = 5
    Blanket = 6
    NotSet = 50
    ''' <summary>
    ''' Converter test
    ''' </summary>
    TEST = 99
End Enum

''' <summary>
''' AppLocal (4) and DTTVLocal (5) have the same numbers as in ConverterType, but Blanket is 0 here
''' and 6 there, so casting between the two enums is only valid for those two members.
''' </summary>
Public Enum ConvertType
    ''' <summary>
    ''' Blanketing
    ''' </summary>
    Blanket = 0
    ''' <summary>
    ''' Web based upload
    ''' </summary>
    WebUpload = 1
    ''' <summary>
    ''' Application based in remote mode
    ''' </summary>
    AppRemote = 2
    ''' <summary>
    ''' Applicaiton based in local mode
    ''' </summary>
    AppLocal = 4
    ''' <summary>
    ''' DTTV local
    ''' </summary>
    DTTVLocal = 5
End Enum

''' <summary>
''' These are plain values, not a Flags enum, so test them by equality.
''' </summary>
Public Enum EncoderUserPermission
    None = 0
    FullAccess = 7
    CanBroadcast = 55
    CanArchive = 54
End Enum

Public Enum ErrorSource
    Application = 1
    MediaConverterService = 2
    WebSite = 3
End Enum

''' <summary>
''' Keep the numbers in step with ErrorSource, which uses the same values.
''' </summary>
Public Enum ErrorFrom
    Application = 1
    MediaConverterService = 2
    WebSite = 3
End Enum

''' <summary>
''' Numbers do not follow the declared order (Complete is 9, Cancelled 7), so compare states by
''' equality, not with less-than or greater-than.
''' </summary>
Public Enum RemoteControlStatus
    NotSet = -1
    [Not_Active] = 0
    Errored = 1
    Setting_Up = 2
    Recording = 3
    Starting_Preview = 4
    Previewing = 5
    Post_Processing = 6
    Complete = 9
    Cancelled = 7
    Scheduled = 8
End Enum

Public Enum RemoteControlCommand
    None
    WebRequests_Reset
    WebRequests_Start
    WebRequests_Stop
    WebRequests_RefreshDevices
End Enum

Public Enum DeviceType
    Audio
    Video
End Enum

Public Enum Permission
    None
    Any
    Own
    Schema
End Enum

''' <summary>
''' Freeview = 6 restarts the count: StandardAndFreeview is 7 and SubtitledItems is 8.
''' </summary>
Public Enum recordType
    Unassigned = 0
    Standard
    Playlist
    LessonPlan
    Photoset
    Freeview = 6
    StandardAndFreeview
    SubtitledItems
End Enum
Public Enum ThinStatus
    NotSet = 0
    [Thinned] = 1
    ThinFailed
End Enum
Public Enum ThumbnailType
    Record = 0
    Edit = 1
    Chapter = 2
End Enum
Public Enum ThumbnailStatus
    Pending
    Present
    Failed
    NotRequired
End Enum
''' <summary>
''' Normal and RestoreCompleted are both 0, so a stored 0 cannot tell them apart and ToString may
''' return either name. Later members follow on, so RecycleRequested is 1 and
''' PhysicalDeleteCompleted is 4.
''' </summary>
Public Enum RecordStatus
    Normal
    RecycleRequested
    RecycleCompleted
    PhysicalDeleteRequested
    PhysicalDeleteCompleted

    ''' <summary>
    ''' This is the value set in the database, in order to maintain compatibility with the website
    ''' </summary>
    RestoreRequested = 5
    ''' <summary>
    ''' This is the value set in the database, in order to maintain compatibility with the website
    ''' </summary>
    RestoreCompleted = 0
    ''' <summary>
    ''' Files removed in error - only for Group 1
    ''' </summary>
    FileNotFound = 7
    DontShowInSearchResults = 8
End Enum
Public Enum PreviewAction
    None
    Moving
    Resizing
End Enum

Public Enum ResizeFrom
    None = -1
    TopLeft
    TopRight
    BottomLeft
    BottomRight
    Top
    Right
    Bottom
    Left
End Enum

Public Enum PreviewType
    Standard
    Parent
    Child
    None = Standard
    MajorView = Parent
    PiP = Child
End Enum

Public Enum SubtitlesSource
    DTTV
    ManualUpload
End Enum

Public Enum ScheduledItemStatus
    NotSet = 0
    Cancelled
    Expired
    Failed
    Recording
    SettingUp
    Complete
    Pending
End Enum

''' <summary>
''' There is no member for 0, so an unset MediaType has no name.
''' </summary>
Public Enum MediaType
    Audio = 1
    Video
    Video_With_Audio
End Enum

Public Enum PublishingPolicyAddPermission
    PrivateOnly = 0
    PublicOnly
    PrivateAndPublic

End Enum

Public Enum DVBProgramStatus
    NoStatus
    Pending
    Converted
    UnderSeriesLink
    AwaitingConversion
    Recording
    Failed
    RecordingComplete
    ConvertFailed
End Enum
