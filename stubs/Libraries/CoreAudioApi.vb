' Stand-in for CoreAudioApi (Windows Core Audio endpoints). The capture endpoints are the "audio" lines of the devices
' file (Devices.vb), in its order, with the state their details name (active when none); the default one is the
' first active. An endpoint's property store holds its name and, as on Windows where the name is
' "description (interface)", those two parts.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace CoreAudioApi

    Public Enum EDataFlow
        eRender = 0
        eCapture = 1
        eAll = 2
    End Enum

    <Flags>
    Public Enum EDeviceState
        DEVICE_STATE_ACTIVE = 1
        DEVICE_STATE_DISABLED = 2
        DEVICE_STATE_NOTPRESENT = 4
        DEVICE_STATE_UNPLUGGED = 8
        DEVICE_STATEMASK_ALL = 15
    End Enum

    Public Enum ERole
        eConsole = 0
        eMultimedia = 1
        eCommunications = 2
    End Enum

    Public Class MMDeviceEnumerator

        Public Function EnumerateAudioEndPoints(dataFlow As EDataFlow, dwStateMask As EDeviceState) As MMDeviceCollection
            Return New MMDeviceCollection(DeviceFile.Read().Where(Function(d) d.Kind = "audio" AndAlso dataFlow <> EDataFlow.eRender).Select(Function(d) New MMDevice(d)).Where(Function(m) (m.State And dwStateMask) <> 0).ToList())
        End Function

        ''' <summary>Throws, as Core Audio does, when there is no active endpoint.</summary>
        Public Function GetDefaultAudioEndpoint(dataFlow As EDataFlow, role As ERole) As MMDevice
            Dim colDevices As MMDeviceCollection = EnumerateAudioEndPoints(dataFlow, EDeviceState.DEVICE_STATE_ACTIVE)
            If colDevices.Count = 0 Then Throw New COMException("Element not found.", &H80070490)
            Return colDevices(0)
        End Function

    End Class

    Public Class MMDeviceCollection
        Private ReadOnly lstDevices As List(Of MMDevice)

        Friend Sub New(lstItems As List(Of MMDevice))
            lstDevices = lstItems
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return lstDevices.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As MMDevice
            Get
                Return lstDevices(index)
            End Get
        End Property
    End Class

    Public Class MMDevice
        Public ReadOnly Property FriendlyName As String
        Public ReadOnly Property ID As String
        Public ReadOnly Property State As EDeviceState
        Public ReadOnly Property Properties As PropertyStore

        Friend Sub New(objLine As DeviceLine)
            FriendlyName = objLine.Name
            ID = objLine.Id
            Select Case LCase(objLine.Details)
                Case "disabled" : State = EDeviceState.DEVICE_STATE_DISABLED
                Case "notpresent" : State = EDeviceState.DEVICE_STATE_NOTPRESENT
                Case "unplugged" : State = EDeviceState.DEVICE_STATE_UNPLUGGED
                Case Else : State = EDeviceState.DEVICE_STATE_ACTIVE
            End Select
            Dim m As Match = Regex.Match(FriendlyName, "^(.*) \((.*)\)$")
            Properties = New PropertyStore(If(m.Success, New String() {FriendlyName, m.Groups(1).Value, m.Groups(2).Value}, New String() {FriendlyName}))
        End Sub
    End Class

    ''' <summary>Index 0: the friendly name; 1: the device description; 2: the interface name.</summary>
    Public Class PropertyStore
        Private ReadOnly aValues As String()

        Friend Sub New(aItems As String())
            aValues = aItems
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return aValues.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As PropertyStoreProperty
            Get
                Return New PropertyStoreProperty(aValues(index))
            End Get
        End Property
    End Class

    Public Class PropertyStoreProperty
        Public ReadOnly Property Value As Object

        Friend Sub New(objValue As Object)
            Value = objValue
        End Sub
    End Class

End Namespace
