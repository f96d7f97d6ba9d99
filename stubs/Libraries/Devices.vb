' Not an outside library: reads the devices file that the DirectShow (AForge.vb) and Core Audio (CoreAudioApi.vb)
' stand-ins offer. Path: the environment variable SYNONOR_DEVICES, else devices.txt beside the program.
' One device a line, "kind | name | id | details"; lines with fewer fields (blank, "#" comments) are skipped.
Imports System.IO

Friend Class DeviceLine
    Friend Kind, Name, Id, Details As String
End Class

Friend Module DeviceFile

    ''' <summary>Read on every call, so a changed file is seen by the next enumeration.</summary>
    Friend Function Read() As List(Of DeviceLine)
        Dim lstDevices As New List(Of DeviceLine)
        Dim strPath As String = Environment.GetEnvironmentVariable("SYNONOR_DEVICES")
        If String.IsNullOrEmpty(strPath) Then strPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.txt")
        If Not File.Exists(strPath) Then Return lstDevices
        For Each strLine As String In File.ReadAllLines(strPath)
            Dim aParts As String() = strLine.Split("|"c)
            If aParts.Length < 3 OrElse strLine.TrimStart().StartsWith("#") Then Continue For
            lstDevices.Add(New DeviceLine With {.Kind = LCase(Trim(aParts(0))), .Name = Trim(aParts(1)), .Id = Trim(aParts(2)), .Details = If(aParts.Length > 3, Trim(aParts(3)), "")})
        Next
        Return lstDevices
    End Function

End Module
