' Opens a registry subkey under an existing parent key, with a chosen WOW64 registry view, by
' calling RegOpenKeyEx directly. _openSubKey reads the parent's native handle through
' _getRegistryKeyHandle, builds the access mask, and passes the new handle to
' _pointerToRegistryKey. That function wraps the handle in a managed RegistryKey by reflection
' over non-public constructors. A result of Nothing means the parent was missing or the native
' open failed.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Reflection


Module Access64BitRegistry

    ''' <summary>
    ''' These values are ORed into the samDesired mask so the open targets the 64-bit or 32-bit
    ''' registry view.
    ''' </summary>
    Public Enum RegWow64Options
        None = 0
        KEY_WOW64_64KEY = &H100
        KEY_WOW64_32KEY = &H200
    End Enum

    Private Enum RegistryRights
        ReadKey = 131097
        WriteKey = 131078
    End Enum

    ''' <summary>
    ''' A return value of 0 means success, and phkResult then holds the opened handle.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="RegOpenKeyEx", CharSet:=CharSet.Auto)> _
    Private Function RegOpenKeyEx(ByVal hKey As IntPtr, ByVal subKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    End Function

    Public Function _openSubKey(ByVal parentKey As RegistryKey, ByVal subKeyName As String, ByVal writable As Boolean, ByVal options As RegWow64Options) As RegistryKey
        ' Returns Nothing for a missing parent or one whose handle is zero, before any native
        ' call.
        If parentKey Is Nothing OrElse _getRegistryKeyHandle(parentKey) = IntPtr.Zero Then Return Nothing
        Dim winErrorCode As Integer
        Dim rights As Integer = RegistryRights.ReadKey
        ' Write rights are added to read rights.
        If writable Then rights = RegistryRights.ReadKey Or RegistryRights.WriteKey
        Dim result As Integer
        ' The view flag goes into the same mask as the rights; for example, a writable open with
        ' KEY_WOW64_64KEY passes ReadKey Or WriteKey Or &H100.
        winErrorCode = RegOpenKeyEx(_getRegistryKeyHandle(parentKey), subKeyName, 0, rights Or options, result)
        ' Any nonzero Windows error code yields Nothing, and the code itself is discarded.
        If winErrorCode <> 0 Then Return Nothing
        Dim myIntPtr = New IntPtr(result)
        ' With ownsHandle True, disposing the returned key closes the native handle.
        Dim subKey As RegistryKey = _pointerToRegistryKey(myIntPtr, writable, True)
        _openSubKey = subKey
    End Function

    Private Function _getRegistryKeyHandle(ByVal registryKey As RegistryKey) As IntPtr
        Dim myType As Type = GetType(RegistryKey)
        ' Relies on RegistryKey having a non-public instance field named hkey that holds a
        ' SafeHandle.
        Dim info As FieldInfo = myType.GetField("hkey", BindingFlags.NonPublic Or _
                                                        BindingFlags.Instance)
        ' The raw handle is borrowed, so the parent key must stay open while the handle is used.
        Dim myIntPtr As IntPtr = CType(info.GetValue(registryKey), _
                                       SafeHandle).DangerousGetHandle()
        _getRegistryKeyHandle = myIntPtr
    End Function

    Private Function _pointerToRegistryKey(ByVal hKey As IntPtr, ByVal writable As Boolean, ByVal ownsHandle As Boolean) As RegistryKey
        ' part 1
        Dim bindingFlags As BindingFlags = BindingFlags.Instance _
                                           Or BindingFlags.Public _
                                           Or BindingFlags.NonPublic
        ' SafeRegistryHandle is looked up by name in the same assembly as
        ' SafeHandleZeroOrMinusOneIsInvalid.
        Dim safeRegistryHandleType As Type _
            = GetType(SafeHandles.SafeHandleZeroOrMinusOneIsInvalid) _
            .Assembly.GetType("Microsoft.Win32.SafeHandles.SafeRegistryHandle")
        Dim safeRegistryHandleConstructor As ConstructorInfo _
            = safeRegistryHandleType.GetConstructor _
            (bindingFlags, Nothing, New Type() {GetType(IntPtr), GetType(Boolean)}, Nothing)
        Dim safeHandle As Object = safeRegistryHandleConstructor.Invoke(New Object() {hKey, ownsHandle})
        ' part 2
        Dim result As RegistryKey = Nothing
        Dim registryKeyConstructor As ConstructorInfo _
            = GetType(RegistryKey).GetConstructor(bindingFlags, _
                                                  Nothing, _
                                                  New Type() {safeRegistryHandleType, GetType(Boolean)}, _
                                                  Nothing)
        ' When no (handle, writable) constructor exists, the three-argument form with a
        ' RegistryView is tried instead. If RegistryView is not found, the result stays Nothing.
        If registryKeyConstructor Is Nothing Then
            Dim registryViewType As Type _
                = Type.GetType("Microsoft.Win32.RegistryView")
            If Not registryViewType Is Nothing Then
                registryKeyConstructor _
                    = GetType(RegistryKey).GetConstructor(bindingFlags, _
                                                          Nothing, _
                                                          New Type() _
                                                          {safeRegistryHandleType, GetType(Boolean), registryViewType}, _
                                                          Nothing)
                ' The KEY_WOW64_64KEY enum value is passed as the view argument.
                result = CType(registryKeyConstructor.Invoke(New Object() {safeHandle, writable, RegWow64Options.KEY_WOW64_64KEY}), RegistryKey)
            End If
        Else
            result = CType(registryKeyConstructor.Invoke(New Object() {safeHandle, writable}), RegistryKey)
        End If
        _pointerToRegistryKey = result
    End Function

End Module
