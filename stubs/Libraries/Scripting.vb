' Stand-in for Scripting.FileSystemObject (the Windows Script Runtime's COM class), which CreateObject finds here
' by its ProgId: only GetDrive(path).AvailableSpace, the free bytes of the file system that holds the path, as
' the system's statvfs gives them.
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function GetDrive(ByVal strPath As String) As Drive
            Return New Drive(strPath)
        End Function
    End Class

    Public Class Drive
        ''' <summary>struct statvfs as 64-bit Linux lays it out: f_frsize at 1, f_bavail at 4.</summary>
        Private Declare Function statvfs Lib "libc" (ByVal strPath As String, ByVal aBuf As ULong()) As Integer
        Private ReadOnly strPath As String

        Friend Sub New(ByVal strDrivePath As String)
            ' The path as the program writes it (backslashes); a folder not made yet is on its parent's drive.
            strPath = IO.Path.GetFullPath(strDrivePath.Replace("\", "/"))
            Do Until IO.Directory.Exists(strPath)
                strPath = IO.Path.GetDirectoryName(strPath)
            Loop
        End Sub

        Public ReadOnly Property AvailableSpace As Decimal
            Get
                Dim aBuf(13) As ULong
                If statvfs(strPath, aBuf) <> 0 Then Throw New IO.IOException("No drive for " & strPath)
                Return CDec(aBuf(4)) * aBuf(1)
            End Get
        End Property
    End Class

End Namespace
