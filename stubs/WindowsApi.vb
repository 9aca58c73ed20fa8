' Stand-in for the Windows API functions that the program calls (advapi32's registry
' functions, kernel32's FormatMessage, wininet's InternetGetConnectedStateEx), which
' are not to be had here. Each hands on to what .NET and Mono serve: the registry to
' Microsoft.Win32.Registry (under Mono a file-backed registry in the folder that
' MONO_REGISTRY_PATH names), messages to Win32Exception, the connection state to
' System.Net.NetworkInformation.
Module WindowsApi
    Public Const HKEY_LOCAL_MACHINE As Int32 = &H80000002
    Public Const FORMAT_MESSAGE_ALLOCATE_BUFFER As Int32 = &H100
    Public Const FORMAT_MESSAGE_IGNORE_INSERTS As Int32 = &H200
    Public Const FORMAT_MESSAGE_FROM_SYSTEM As Int32 = &H1000

    Private Const ERROR_FILE_NOT_FOUND As Int32 = 2
    Private Const ERROR_INVALID_HANDLE As Int32 = 6
    Public Const ERROR_MORE_DATA As Int32 = 234
    Private Const KEY_WRITE As Int32 = 131078

    Private ReadOnly openKeys As New Dictionary(Of Int32, RegistryKey)
    Private lastHandle As Int32

    ' Opens lpSubKey under HKEY_LOCAL_MACHINE, the only root that the callers use.
    Public Function RegOpenKeyEx(ByVal hKey As Int32, ByVal lpSubKey As String, ByVal ulOptions As Int32, ByVal samDesired As Int32, ByRef phkResult As Int32) As Int32
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(lpSubKey, samDesired = KEY_WRITE)
        If key Is Nothing Then Return ERROR_FILE_NOT_FOUND
        lastHandle += 1
        openKeys(lastHandle) = key
        phkResult = lastHandle
        Return 0
    End Function

    ' lpcbData is the size of the value with its terminating null; lpData is filled
    ' only when the size passed in leaves room for it.
    Public Function RegQueryValueEx(ByVal hKey As Int32, ByVal lpValueName As String, ByVal lpReserved As Int32, ByVal lpType As Int32, ByRef lpData As String, ByRef lpcbData As Int32) As Int32
        Dim value As Object = openKeys(hKey).GetValue(lpValueName)
        If value Is Nothing Then Return ERROR_FILE_NOT_FOUND
        Dim room As Int32 = lpcbData
        lpcbData = Len(CStr(value)) + 1
        If room < lpcbData Then Return ERROR_MORE_DATA
        lpData = CStr(value) & Mid(lpData, lpcbData)
        Return 0
    End Function

    ' Stores the first cbData characters of lpData as REG_SZ.
    Public Function RegSetValueEx(ByVal hKey As Int32, ByVal lpValueName As String, ByVal Reserved As Int32, ByVal dwType As Int32, ByVal lpData As String, ByVal cbData As Int32) As Int32
        openKeys(hKey).SetValue(lpValueName, Left(lpData, cbData), RegistryValueKind.String)
        Return 0
    End Function

    Public Function RegCloseKey(ByVal hKey As Int32) As Int32
        Dim key As RegistryKey = Nothing
        If Not openKeys.TryGetValue(hKey, key) Then Return ERROR_INVALID_HANDLE
        openKeys.Remove(hKey)
        key.Close()
        Return 0
    End Function

    ' Returns the length of the system's text for dwMessageId and puts the text in lpBuffer.
    Public Function FormatMessage(ByVal dwFlags As Int32, ByVal lpSource As Int32, ByVal dwMessageId As Int32, ByVal dwLanguageId As Int32, ByRef lpBuffer As String, ByVal nSize As Int32, ByVal Arguments As Int32) As Int32
        lpBuffer = New ComponentModel.Win32Exception(dwMessageId).Message
        Return Len(lpBuffer)
    End Function

    ' Nonzero when the machine has a network connection.
    Public Function InternetGetConnectedStateEx(ByRef lpdwFlags As Int32, ByRef lpszConnectionName As String, ByVal dwNameLen As Int32, ByVal dwReserved As Int32) As Int32
        Return If(Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable(), 1, 0)
    End Function
End Module
