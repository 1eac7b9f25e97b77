' Wraps Windows CE registry calls in coredll.dll for string values under HKEY_CURRENT_USER. A
' caller opens a subkey with RegistryOpenKey, passes the returned handle to RegistryGetValue or
' RegistrySetValue, and then releases it with RegistryCloseKey. Each wrapper catches exceptions
' and reports failure only through its return value: False, an empty string, or the handle's
' initial 0.
Option Explicit On 
Option Strict On

Public Module RegEdit

#Region "Win32 definitions"
    '#### Win32 function declarations for registry access

    Private Const HKEY_CLASSES_ROOT As Integer = &H80000000
    ''' <summary>
    ''' These hex literals are typed Integer, so they hold negative values with the 32-bit handle
    ''' bit patterns; only HKEY_CURRENT_USER is passed below.
    ''' </summary>
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002

    Private Const REG_BINARY As Integer = 3
    Private Const REG_DWORD As Integer = 4
    ''' <summary>
    ''' REG_SZ marks the data written by RegistrySetValue as a string.
    ''' </summary>
    Private Const REG_SZ As Integer = 1

    Public Declare Ansi Function PlaySound Lib "coredll.dll" (ByVal pszSound As String, ByVal hMod As IntPtr, ByVal fdwSound As Integer) As Integer

    Public Declare Ansi Function RegOpenKeyEx Lib "coredll.dll" (ByVal hKey As Integer, ByVal lpSubKey As String, _
                 ByVal ulOptions As Integer, ByVal samDesired As Integer, _
          ByRef phkResult As Integer) As Integer

    Public Declare Ansi Function RegCloseKey Lib "coredll.dll" (ByVal hKey As Integer) As Integer

    Public Declare Ansi Function RegistryGetString Lib "coredll.dll" (ByVal hKey As Integer, _
                    ByVal pszSubKey As String, _
                    ByVal pszValueName As String, _
                    ByVal pszData As System.Text.StringBuilder, _
          ByVal size As Integer) As Integer

    Public Declare Ansi Function RegQueryValueEx Lib "coredll.dll" (ByVal hKey As Integer, _
              ByVal pszValueName As String, _
              ByVal lpReserved As String, _
              ByRef lpType As Integer, _
              ByVal pszData As System.Text.StringBuilder, _
              ByRef size As Integer) As Integer

    Public Declare Ansi Function RegSetValueEx Lib "coredll.dll" (ByVal hKey As Integer, _
                  ByVal lpValueName As String, _
                  ByVal lpReserved As Integer, _
                  ByVal dwType As Integer, _
                  ByVal lpData As String, _
                  ByVal size As Integer) As Integer


#End Region


    ''' <summary>
    ''' Returns whatever handle RegOpenKeyEx writes into lngResult; its status code is not checked,
    ''' and if the call throws, the initial 0 comes back.
    ''' </summary>
    Public Function RegistryOpenKey(ByVal sSubKey As String) As Integer
        Dim lngResult As Integer = 0

        Try
            Dim lngRes As Integer = RegOpenKeyEx(HKEY_CURRENT_USER, sSubKey, 0, 0, lngResult)
        Catch ex As Exception
            ' Handle error as per the needs.
        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' True only when RegCloseKey returns 0, and False if it returns anything else or throws.
    ''' </summary>
    Public Function RegistryCloseKey(ByVal iKey As Integer) As Boolean
        Dim bRetVal As Boolean = False

        Try
            Dim lngRes As Integer = RegCloseKey(iKey)

            If lngRes = 0 Then
                bRetVal = True
            End If
        Catch ex As Exception
            ' Handle error as per the needs.
        End Try

        Return bRetVal
    End Function

    Public Function RegistryGetValue(ByVal iKey As Integer, ByVal sValueName As String) As String
        Dim lngRes As Integer
        Dim lngType As Integer = 0
        ' The size is passed ByRef, so the API can overwrite it with the size it actually read;
        ' both it and the builder start at 255.
        Dim lngBufferSize As Integer = 255

        Dim sBuffer As New System.Text.StringBuilder(255)
        Dim sRegValue As String = String.Empty

        Try
            lngRes = RegQueryValueEx(iKey, sValueName, String.Empty, lngType, sBuffer, lngBufferSize)

            ' Any nonzero status, such as a missing value or a buffer that is too small, leaves
            ' the result as the empty string.
            If lngRes = 0 Then
                sRegValue = sBuffer.ToString
            End If
        Catch ex As Exception
            ' Handle error as per the needs.
        End Try

        Return sRegValue
    End Function

    Public Function RegistrySetValue(ByVal iKey As Integer, ByVal sValueName As String, ByVal sValue As String) As Boolean
        Dim bRetVal As Boolean = False

        Try
            Dim strData() As Byte
            ' This is the byte count of the UTF-16 encoding, two bytes per character, so "abc"
            ' gives 6; it is passed as the size argument.
            strData = System.Text.Encoding.Unicode.GetBytes(sValue)
            Dim lngRes As Integer = RegSetValueEx(iKey, sValueName, 0, REG_SZ, sValue, strData.Length)

            ' True only when RegSetValueEx returns 0; a nonzero status or an exception leaves it
            ' False.
            If lngRes = 0 Then
                bRetVal = True
            End If
        Catch ex As Exception
            ' Handle error as per the needs.
        End Try

        Return bRetVal
    End Function

End Module
