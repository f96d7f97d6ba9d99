' Stand-in for AForge.Video and AForge.Video.DirectShow (DirectShow capture devices and codecs). The filters are the
' "video", "audio" (active ones) and "codec" lines of the devices file (Devices.vb); a device's property pages are
' plain windows listing what the file says of it.
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions

Namespace AForge.Video.DirectShow

    Public Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As New Guid("860BB310-5D01-11D0-BD3B-00A0C911CE86")
        Public Shared ReadOnly AudioInputDevice As New Guid("33D9A762-90C8-11D0-BD43-00A0C911CE86")
        Public Shared ReadOnly VideoCompressorCategory As New Guid("33D9A760-90C8-11D0-BD43-00A0C911CE86")
    End Class

    Public Class FilterInfo
        Public ReadOnly Property Name As String
        Public ReadOnly Property MonikerString As String

        Friend Sub New(strName As String, strMoniker As String)
            Name = strName
            MonikerString = strMoniker
        End Sub

        ''' <summary>The filters of a category with the given name (case ignored); the further arguments narrow nothing.</summary>
        Public Shared Function GetFilters(category As Guid, strName As String, ParamArray aMore As String()) As List(Of FilterInfo)
            Return New FilterInfoCollection(category).Where(Function(f) String.Equals(f.Name, strName, StringComparison.OrdinalIgnoreCase)).ToList()
        End Function
    End Class

    Public Class FilterInfoCollection
        Inherits ReadOnlyCollection(Of FilterInfo)

        Public Sub New(category As Guid)
            MyBase.New(DeviceFile.Read().Where(Function(d) d.Kind = KindOf(category) AndAlso (d.Kind <> "audio" OrElse d.Details = "" OrElse LCase(d.Details) = "active")).Select(Function(d) New FilterInfo(d.Name, d.Id)).ToList())
        End Sub

        Private Shared Function KindOf(category As Guid) As String
            If category = FilterCategory.VideoInputDevice Then Return "video"
            If category = FilterCategory.AudioInputDevice Then Return "audio"
            If category = FilterCategory.VideoCompressorCategory Then Return "codec"
            Return ""
        End Function
    End Class

    Public Class VideoCapabilities
        Public ReadOnly Property FrameSize As Size
        Friend ReadOnly intFrameRate As Integer

        Friend Sub New(szFrame As Size, intRate As Integer)
            FrameSize = szFrame
            intFrameRate = intRate
        End Sub
    End Class

    ''' <summary>A device of the file found by its moniker (id); one not in the file has no capabilities and does not run.</summary>
    Public Class VideoCaptureDevice
        Private ReadOnly strMoniker As String
        Private ReadOnly objDevice As DeviceLine
        Private boolRunning As Boolean

        Public Sub New(deviceMoniker As String)
            strMoniker = deviceMoniker
            objDevice = DeviceFile.Read().FirstOrDefault(Function(d) d.Id = deviceMoniker)
        End Sub

        Private Function Tokens() As String()
            Return If(objDevice Is Nothing, New String() {}, objDevice.Details.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        End Function

        ''' <summary>One for each "WIDTHxHEIGHT" or "WIDTHxHEIGHT@FPS" word of the device's details.</summary>
        Public ReadOnly Property VideoCapabilities As VideoCapabilities()
            Get
                Dim lstCaps As New List(Of VideoCapabilities)
                For Each strToken As String In Tokens()
                    Dim m As Match = Regex.Match(strToken, "^(\d+)x(\d+)(?:@(\d+))?$")
                    If m.Success Then lstCaps.Add(New VideoCapabilities(New Size(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)), CInt(Val(m.Groups(3).Value))))
                Next
                Return lstCaps.ToArray()
            End Get
        End Property

        ''' <summary>The video inputs of the details word "inputs=A,B"; none means no crossbar.</summary>
        Private Function CrossbarInputs() As String()
            Dim strToken As String = Tokens().FirstOrDefault(Function(t) t.StartsWith("inputs="))
            Return If(strToken Is Nothing, New String() {}, strToken.Substring(7).Split(","c))
        End Function

        Public Function CheckIfCrossbarAvailable() As Boolean
            Return CrossbarInputs().Length > 0
        End Function

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return boolRunning
            End Get
        End Property

        Public Sub Start()
            boolRunning = objDevice IsNot Nothing
        End Sub

        Public Sub SignalToStop()
            boolRunning = False
        End Sub

        Public Sub DisplayPropertyPage(parentWindow As IntPtr)
            ShowPage(parentWindow, strMoniker, VideoCapabilities.Select(Function(c) c.FrameSize.Width & "x" & c.FrameSize.Height & "@" & c.intFrameRate))
        End Sub

        Public Sub DisplayCrossbarPropertyPage(parentWindow As IntPtr)
            ShowPage(parentWindow, strMoniker, CrossbarInputs())
        End Sub

        ''' <summary>Shows the page beside its owner without blocking, titled with the device's name.</summary>
        Private Sub ShowPage(parentWindow As IntPtr, strFirstLine As String, aLines As IEnumerable(Of String))
            Dim frmPage As New Form With {.Text = If(objDevice Is Nothing, strMoniker, objDevice.Name), .Size = New Size(400, 260), .StartPosition = FormStartPosition.CenterParent}
            Dim lstPage As New ListBox With {.Dock = DockStyle.Fill}
            lstPage.Items.Add(strFirstLine)
            lstPage.Items.AddRange(aLines.ToArray())
            frmPage.Controls.Add(lstPage)
            Dim frmOwner As Form = TryCast(Control.FromHandle(parentWindow), Form)
            If frmOwner Is Nothing Then frmPage.Show() Else frmPage.Show(frmOwner)
        End Sub
    End Class

End Namespace
