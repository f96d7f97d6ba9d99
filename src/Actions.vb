''' <summary>
''' What additional actions should be done by the encoder for the current media
''' </summary>
Public Enum Actions
    ''' <summary>
    ''' None is 0, the default of an unset field. The values run 0 to 8 and are not flags: DTTV Or
    ''' RelatedMedia gives 3, which is WebUpload.
    ''' </summary>
    None
    ''' <summary>
    ''' Tags current media as being candidate for automatic recording
    ''' </summary>
    DTTV
    ''' <summary>
    ''' Get current media upto date related media references and thumbnails
    ''' </summary>
    RelatedMedia
    ''' <summary>
    ''' Launch upload of related media file to CDN
    ''' </summary>
    WebUpload
    ''' <summary>
    ''' Get current media upto date application installers
    ''' </summary>
    App
    ''' <summary>
    ''' Get current media upto date playlists
    ''' </summary>
    Playlists
    ''' <summary>
    ''' Get current media upto date lesson plans
    ''' </summary>
    LessonPlans
    ''' <summary>
    ''' Get upto date picture sets
    ''' </summary>
    PhotoSets
    ''' <summary>
    ''' Get current media upto date subtitles
    ''' </summary>
    Subtitles
End Enum
