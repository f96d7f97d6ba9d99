Imports System.IO

''' <summary>
''' File checks of the recording.
''' </summary>
Public Class FileCSV
    ''' <summary>True when strFnP exists and can be opened for writing beside the encoder, which holds it open.</summary>
    Public Shared Function WriteAccess(ByVal strFnP As String, ByVal fsShare As FileShare) As Boolean
        Try
            Using fsX As New FileStream(strFnP, FileMode.Open, FileAccess.Write, FileShare.ReadWrite Or fsShare)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
