''' <summary>
''' Plain data holder that ties a queued item's path strings (an array of 1021 entries plus one data
''' file path), upload progress, status and approval flag to the grid row and cells that display it.
''' </summary>
Public Class QueueItem
    Public MP4FnP(1020) As String
    Public DataFileFnP As String
    Public StatusCell As Windows.Forms.DataGridViewTextBoxCell
    Public MoveProgressCell As Windows.Forms.DataGridViewTextBoxCell
    Public GridRow As Windows.Forms.DataGridViewRow
    Public UploadProgress As Integer
    Public Status As String
    Public ApprovalRequired As Boolean
    Public ClipDataID As Integer
End Class
