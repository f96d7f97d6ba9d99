' Wraps one native Windows registry handle, held in BaseKey, and calls advapi32 functions through
' P/Invoke to open subkeys, read values, list subkey names, delete keys, trees and values, and
' switch registry reflection. An instance is built from a handle, either one of the shared root
' handles or one that Open hands back, and its methods work from that handle. Open returns its new
' handle through a ByRef argument and leaves BaseKey unchanged. DisableReflection records its
' state so Close can turn reflection back on before closing the handle. Dispose just calls Close,
' and afterwards BaseKey is zero, so the reading methods return empty results.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Text

Public Class Registry64
    Implements IDisposable
    ''' <summary>
    ''' These are Windows registry access-right bits; the decimal members are combined masks, e.g.
    ''' Read 131097 is &amp;H20019, Write 131078 is &amp;H20006 and AllAccess 983103 is &amp;HF003F.
    ''' </summary>
    Enum REGSAM
        QueryValue = &H1
        SetValue = &H2
        CreateSubKey = &H4
        EnumerateSubKeys = &H8
        Notify = &H10
        CreateLink = &H20
        KEY_WOW64_32KEY = &H200
        KEY_WOW64_64KEY = &H100
        ''' <summary>
        ''' Both registry view flags together, &amp;H300.
        ''' </summary>
        WOW64_Res = KEY_WOW64_32KEY Or KEY_WOW64_64KEY
        Read = 131097
        Write = 131078
        Execute = Read
        AllAccess = 983103
    End Enum
    ''' <summary>
    ''' These are the fixed Windows handles for the root keys, meant to be passed to the
    ''' constructor.
    ''' </summary>
    Public Shared ReadOnly HKEY_LOCAL_MACHINE As UIntPtr = New UIntPtr(&H80000002UI)
    Public Shared ReadOnly HKEY_CURRENT_USER As UIntPtr = New UIntPtr(&H80000001UI)
    Public Shared ReadOnly HKEY_CLASSES_ROOT As UIntPtr = New UIntPtr(&H80000000UI)
    Public Shared ReadOnly HKEY_USERS As UIntPtr = New UIntPtr(&H80000003UI)
    Public Shared ReadOnly HKEY_CURRENT_CONFIG As UIntPtr = New UIntPtr(&H80000005UI)

    ''' <summary>
    ''' Starts at 0, the status that every native call in this class treats as success.
    ''' </summary>
    Public Shared SUCCESS As Integer

    ''' <summary>
    ''' Zero means no open handle; most methods check it first, and Close resets it to zero.
    ''' </summary>
    Private _baseKey As UIntPtr = UIntPtr.Zero
    ''' <summary>
    ''' Set by DisableReflection so that Close knows to call RegEnableReflectionKey before closing
    ''' the handle.
    ''' </summary>
    Private _redirectionDisabled As Boolean

    Public Property BaseKey As UIntPtr
        Get
            Return _baseKey
        End Get
        Private Set(value As UIntPtr)
            _baseKey = value
        End Set
    End Property

    Public Property RedirectionDisabled As Boolean
        Get
            Return _redirectionDisabled
        End Get
        Private Set(value As Boolean)
            _redirectionDisabled = value
        End Set
    End Property

    ''' <summary>
    ''' The instance takes over the handle, because Close and Dispose pass it to RegCloseKey.
    ''' </summary>
    Public Sub New(ByVal basekey__1 As UIntPtr)
        BaseKey = basekey__1
    End Sub
    ''' <summary>
    ''' result starts at 255, so a second call while reflection is already off skips the native call
    ''' and returns 255, which is logged as an error. The flag is set before the native call, so
    ''' Close still re-enables reflection even if disabling failed.
    ''' </summary>
    Public Function DisableReflection() As UInteger
        Dim result As UInteger = 255
        If (Not RedirectionDisabled) Then
            RedirectionDisabled = True
            result = RegDisableReflectionKey(BaseKey)
        End If
        If (result <> 0) Then Console.WriteLine("Registry access: RegDisableReflectionKey returned error {0}", result)
        Return result
    End Function
    ''' <summary>
    ''' A zero BaseKey is only logged, and the native call still runs. samDesired is 1 (QueryValue),
    ''' so the returned handle only grants value queries. The caller owns that handle and must close
    ''' it, for example by wrapping it in a new Registry64.
    ''' </summary>
    Public Function Open(ByVal subkey As String, ByRef hkey As UIntPtr) As UInteger
        If (UIntPtr.Zero = BaseKey) Then Console.WriteLine("BaseKey cannot be null")
        Dim result As UInteger = Registry64.RegOpenKeyEx(BaseKey, subkey, 0, 1, hkey)
        If (result <> 0) Then Console.WriteLine("Registry access: RegOpenKeyEx returned error {0}", result)
        Return result
    End Function
    ''' <summary>
    ''' A null or empty name returns False at once. Otherwise the method opens a second handle to
    ''' BaseKey itself with AllAccess, deletes the named subtree through it, and closes only that
    ''' second handle in Finally. If the open fails, the early Return still runs Finally, but hKey
    ''' is zero then, so nothing is closed.
    ''' </summary>
    Public Function RegDeleteTree(ByVal subkey As String) As Boolean
        Dim returnvalue As Boolean
        If (String.IsNullOrEmpty(subkey)) Then
            returnvalue = False
        Else
            If (UIntPtr.Zero = BaseKey) Then Console.WriteLine("BaseKey cannot be null")
            Dim result_As As Boolean = False
            Dim hKey As UIntPtr = UIntPtr.Zero
            Try
                Dim result__2 As UInteger = RegOpenKeyEx(BaseKey, String.Empty, 0, REGSAM.AllAccess, hKey)
                If (result__2 <> 0) Then
                    Return False
                End If
                result__2 = Registry64.RegDeleteTree(hKey, subkey)
                If (result__2 <> 0) Then
                    Console.WriteLine("Registry access: RegDeleteKeyTree returned error {0}", result__2)
                Else
                    result_As = True
                End If
            Catch ex As Exception
                Console.WriteLine("Failed to delete registry key tree: {0}", ex.Message)
            Finally
                If (UIntPtr.Zero <> hKey) Then
                    Dim result__3 As UInteger = RegCloseKey(hKey)
                    hKey = UIntPtr.Zero
                End If
            End Try
            returnvalue = result_As
        End If
        Return returnvalue
    End Function
    ''' <summary>
    ''' Deletes the named subkey directly under BaseKey. It returns True only for status 0, and a
    ''' failure code is dropped without being logged.
    ''' </summary>
    Public Function RegDeleteKeyEx(ByVal subkey As String) As Boolean
        If (UIntPtr.Zero = BaseKey) Then Console.WriteLine("BaseKey cannot be null")
        Dim returnvalue As Boolean = False
        Dim hResult As UInteger = Registry64.RegDeleteKeyEx(BaseKey, subkey, Registry64.REGSAM.Write, IntPtr.Zero)
        If (hResult = 0) Then returnvalue = True
        Return returnvalue
    End Function
    ''' <summary>
    ''' Removes the named value from BaseKey itself and gives True only for status 0.
    ''' </summary>
    Public Function RegDeleteValue(ByVal value As String) As Boolean
        If (UIntPtr.Zero = BaseKey) Then Console.WriteLine("BaseKey cannot be null")
        Dim result As Boolean = False
        Dim hResult As UInteger = Registry64.RegDeleteValue(BaseKey, value)
        If (hResult = 0) Then result = True
        Return result
    End Function
    ''' <summary>
    ''' Uses two calls: the first passes a null buffer only to learn the byte size in cbData, and
    ''' the second fills a buffer of exactly that size. A zero handle, any nonzero status or a zero
    ''' size all give an empty string.
    ''' </summary>
    Public Function GetRegkeyValue(ByVal name As String) As String
        If (UIntPtr.Zero = BaseKey) Then
            Dim empty_1 As String = String.Empty
            Return empty_1
        End If

        Dim cbData As Integer = 0
        Dim valueType As UInteger = 0
        Dim value_ As String = String.Empty
        Dim pData As IntPtr = IntPtr.Zero
        Try
            Dim result As UInteger = Registry64.RegQueryValueEx(BaseKey, name, IntPtr.Zero, valueType, pData, cbData)
            If (result <> 0 OrElse cbData = 0) Then
                Dim empty As String = String.Empty
                Return empty
            End If
            ' This buffer is freed in Finally, which runs on every exit, including the early
            ' returns and exceptions.
            pData = Marshal.AllocHGlobal(cbData)
            result = Registry64.RegQueryValueEx(BaseKey, name, IntPtr.Zero, valueType, pData, cbData)
            If (result <> 0) Then
                Dim empty As String = String.Empty
                Return empty
            End If
            ' Only String, ExpandString and DWord produce text; every other kind returns an empty string.
            Dim regkeyType As RegistryValueKind = CType(CInt(valueType), RegistryValueKind)
            If (regkeyType = RegistryValueKind.String OrElse regkeyType = RegistryValueKind.ExpandString) Then
                ' Reads UTF-16 characters up to the first null terminator in the buffer.
                value_ = Marshal.PtrToStringUni(pData)
            ElseIf (regkeyType = RegistryValueKind.DWord) Then
                Dim num As Integer = Marshal.ReadInt32(pData)
                ' The DWORD becomes eight lowercase hex digits, e.g. 255 gives "000000ff".
                value_ = num.ToString("x8")
            End If
        Catch ex As Exception
            Console.WriteLine("GetRegkeyValue: Failed to read value: {0} {1}", ex.Message, ex.StackTrace)
        Finally
            Marshal.FreeHGlobal(pData)
        End Try
        Return value_
    End Function
    ''' <summary>
    ''' Reads the subkey count first, sizes the array to that count, then enumerates by index. A
    ''' zero handle returns Nothing. A count of 0 makes the bound CLng(0) - 1 = -1, which gives an
    ''' empty array.
    ''' </summary>
    Public Function GetSubKeyNames() As String()
        If (UIntPtr.Zero = BaseKey) Then Return Nothing
        Dim subkeysCount As UInteger = 0
        Dim valuesCount As UInteger = 0
        Dim classname As StringBuilder = Nothing
        Dim classnameLength As UInteger = 0
        Dim maxSubkeyLength As UInteger = 0
        Dim maxClassnameLength As UInteger = 0
        Dim maxValueNameLength As UInteger = 0
        Dim maxValueLength As UInteger = 0
        Dim securityDescLength As UInteger = 0
        Dim ftLastWriteTime As Long = 0
        Dim result As UInteger = Registry64.RegQueryInfoKey(BaseKey, classname, classnameLength, IntPtr.Zero, subkeysCount, maxSubkeyLength, maxClassnameLength, valuesCount, maxValueNameLength, maxValueLength, securityDescLength, IntPtr.Zero)
        Dim subkeyList As String() = New String(CInt(CLng(subkeysCount) - 1)) {}
        ' This is the buffer length passed in characters, matching the StringBuilder capacity of
        ' 256.
        Dim subkeyLength As UInteger = 256
        Dim idx As UInteger = 0
        While idx < subkeysCount
            Dim name As StringBuilder = New StringBuilder(256)
            result = Registry64.RegEnumKeyEx(BaseKey, idx, name, subkeyLength, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, ftLastWriteTime)
            ' Status 234 does not advance idx, so the same index is tried again with a length of
            ' 257.
            If (result = 234) Then
                subkeyLength = 257
            ElseIf (result <> 0) Then
                ' Any other nonzero status, including running past the last subkey, ends the loop,
                ' and any slots not yet filled stay Nothing.
                Exit While
            Else
                subkeyList(CInt(idx)) = name.ToString()
                idx += 1UI
            End If
        End While
        Return subkeyList
    End Function
    ''' <summary>
    ''' Re-enables reflection before closing the handle, because it needs the handle to still be
    ''' open. Zeroing BaseKey makes a later Close or Dispose return at the first check.
    ''' </summary>
    Public Sub Close()
        If (UIntPtr.Zero = BaseKey) Then Return
        If (RedirectionDisabled) Then
            Dim result As UInteger = RegEnableReflectionKey(BaseKey)
            RedirectionDisabled = False
        End If
        Dim result_ As UInteger = RegCloseKey(BaseKey)
        BaseKey = UIntPtr.Zero
    End Sub
    ''' <summary>
    ''' These native functions return a status code where 0 means success. samDesired is an Integer
    ''' here, so REGSAM members can be passed directly.
    ''' </summary>
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegOpenKeyEx(ByVal hKey As UIntPtr, ByVal lpSubKey As String, ByVal ulOptions As UInteger, ByVal samDesired As Integer, ByRef phkResult As UIntPtr) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegCloseKey(ByVal hKey As UIntPtr) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegQueryValueEx(ByVal hKey As UIntPtr, ByVal lpValueName As String, ByVal lpReserved As IntPtr, ByRef lpType As UInteger, ByVal lpData As IntPtr, ByRef lpcbData As Integer) As UInteger
    End Function
    ''' <summary>
    ''' EntryPoint names the Unicode export explicitly, and the StringBuilder receives the subkey
    ''' name.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="RegEnumKeyExW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegEnumKeyEx(ByVal hkey As UIntPtr, ByVal index As UInteger, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpName As StringBuilder, ByRef lpcbName As UInteger, ByVal reserved As IntPtr, ByVal lpClass As IntPtr, ByVal lpcbClass As IntPtr, ByRef lpftLastWriteTime As Long) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegDeleteKeyEx(ByVal hKey As UIntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpSubKey As String, ByVal samDesired As UInteger, ByVal reserved As IntPtr) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegDeleteTree(ByVal hKey As UIntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpSubKey As String) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegDeleteValue(ByVal keyHandle As UIntPtr, ByVal valueName As String) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegQueryInfoKey(ByVal hkey As UIntPtr, ByRef lpClass As StringBuilder, ByRef lpcbClass As UInteger, ByVal lpReserved As IntPtr, ByRef lpcSubKeys As UInteger, ByRef lpcbMaxSubKeyLen As UInteger, ByRef lpcbMaxClassLen As UInteger, ByRef lpcValues As UInteger, ByRef lpcbMaxValueNameLen As UInteger, ByRef lpcbMaxValueLen As UInteger, ByRef lpcbSecurityDescriptor As UInteger, ByVal lpftLastWriteTime As IntPtr) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegEnableReflectionKey(ByVal hBase As UIntPtr) As UInteger
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Shared Function RegDisableReflectionKey(ByVal hBase As UIntPtr) As UInteger
    End Function
    ''' <summary>
    ''' Lets Using blocks release the handle and restore reflection through Close.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class
