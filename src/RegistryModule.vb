''' <summary>
''' Provides thin wrappers over the Windows CE registry API in Coredll for creating keys and for
''' reading or writing string and DWORD values as text. Each public routine opens a key under a root
''' handle, works on one value through the private QueryValueEx or SetValueEx, and closes the handle
''' itself. Several Declare aliases bind the same W entry point with different marshalling of the
''' data argument. That is how one native function can read into a String buffer, into an Integer,
''' or into nothing.
''' </summary>
Module RegistryModule

    Public Const ERROR_NONE As Integer = 0
    Public Const NO_ERROR As Integer = 0

    ''' <summary>
    ''' These are the predefined root key handles passed as lSection.
    ''' </summary>
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const KEY_ALL_ACCESS As Integer = &H3F ' { = STANDARD_RIGHTS_ALL Or KEY_QUERY_VALUE Or KEY_SET_VALUE Or  KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or  KEY_NOTIFY Or KEY_CREATE_LINK) }

    Public Const REG_OPTION_NON_VOLATILE As Integer = 0 '  ' Key is preserved when system is rebooted
    Public Const REG_DWORD As Integer = 4
    Public Const REG_SZ As Integer = 1

    Declare Function RegCloseKey Lib "Coredll" (ByVal hkey As Integer) As _
    Integer

    Declare Function RegCreateKeyEx Lib "Coredll" _
                                    Alias "RegCreateKeyExW" ( _
                                    ByVal hkey As Integer, _
                                    ByVal lpSubKey As String, _
                                            ByVal Reserved As Integer, _
                                    ByVal lpClass As Integer, _
                                    ByVal dwOptions As Integer, _
                                    ByVal samDesired As Integer, _
                                    ByVal lpSecurityAttributes As Integer, _
                                    ByRef phkResult As Integer, _
                                    ByVal lpdwDisposition As Integer _
                                    ) As Integer
    Declare Function RegDeleteKey Lib "Coredll" _
                                  Alias "RegDeleteKeyW" ( _
                                  ByVal Hkey As Integer, _
                                  ByVal lpSubKey As String _
                                  ) As Integer

    Declare Function RegOpenKeyEx Lib "Coredll" _
                                  Alias "RegOpenKeyExW" ( _
                                  ByVal Hkey As Integer, _
                                  ByVal lpSubKey As String, _
                                  ByVal ulOptions As Integer, _
                                  ByVal samDesired As Integer, _
                                  ByRef phkResult As Integer _
                                  ) As Integer
    ''' <summary>
    ''' RegQueryValueExW is declared three times. This alias passes lpData ByRef so a DWORD lands in
    ''' an Integer. RegQueryValueEx passes ByVal 0 for a size-and-type probe, and
    ''' RegQueryValueExString passes a String buffer.
    ''' </summary>
    Declare Function RegQueryValueExInt32 Lib "Coredll" _
                                  Alias "RegQueryValueExW" ( _
                                  ByVal Hkey As Integer, _
                                  ByVal lpValueName As String, _
                                  ByVal lpReserved As Integer, _
                                  ByRef lpType As Integer, _
                                  ByRef lpData As Integer, _
                                  ByRef lpcbData As Integer _
                                  ) As Integer

    Declare Function RegQueryValueEx Lib "Coredll" _
                                  Alias "RegQueryValueExW" ( _
                                  ByVal Hkey As Integer, _
                                  ByVal lpValueName As String, _
                                  ByVal lpReserved As Integer, _
                                  ByRef lpType As Integer, _
                                  ByVal lpData As Integer, _
                                  ByRef lpcbData As Integer _
                                  ) As Integer

    Declare Function RegQueryValueExString Lib "Coredll" _
                                  Alias "RegQueryValueExW" ( _
                                  ByVal Hkey As Integer, _
                                  ByVal lpValueName As String, _
                                  ByVal lpReserved As Integer, _
                                  ByRef lpType As Integer, _
                                  ByVal lpData As String, _
                                  ByRef lpcbData As Integer _
                                  ) As Integer

    ''' <summary>
    ''' The two RegSetValueExW aliases differ in the same way: a String buffer for REG_SZ or an
    ''' Integer by reference for REG_DWORD. In both, cbData gives the byte count.
    ''' </summary>
    Declare Function RegSetValueExString Lib "Coredll" _
                                 Alias "RegSetValueExW" ( _
                                 ByVal Hkey As Integer, _
                                 ByVal lpValueName As String, _
                                 ByVal Reserved As Integer, _
                                 ByVal dwType As Integer, _
                                 ByVal lpValue As String, _
                                 ByVal cbData As Integer _
                                 ) As Integer

    Declare Function RegSetValueExInt32 Lib "Coredll" _
                                 Alias "RegSetValueExW" ( _
                                 ByVal Hkey As Integer, _
                                 ByVal lpValueName As String, _
                                 ByVal Reserved As Integer, _
                                 ByVal dwType As Integer, _
                                 ByRef lpValue As Integer, _
                                 ByVal cbData As Integer _
                                 ) As Integer

    ''' <summary>
    ''' Creates the key if it is absent or opens it if present, then closes the handle at once. Main
    ''' calls it only so that later opens find the key.
    ''' </summary>
    Public Function CreateNewKey(ByVal lSection As Integer, ByVal sNewKeyName As String) As Integer

        Dim lretval As Integer, hNewKey As Integer

        lretval = RegCreateKeyEx(lSection, sNewKeyName, _
                            0, 0, 0, 0, 0, hNewKey, 0)
        CreateNewKey = hNewKey
        lretval = RegCloseKey(hNewKey)

    End Function

    ''' <summary>
    ''' Returns REG_SZ values as they are and REG_DWORD values in decimal. When QueryValueEx cannot
    ''' read the value, sValue is never assigned, so the result is Nothing. VB string comparison and
    ''' Split treat Nothing as an empty string.
    ''' </summary>
    Public Function QueryValue(ByVal lSection As Integer, _
                               ByVal sKeyName As String, _
                               ByVal sValueName As String) As String
        Dim lretval As Integer 'return code
        Dim hKey As Integer 'handle to opened key
        Dim sValue As String  'key setting

        'open the specified key
        lretval = RegOpenKeyEx(lSection, sKeyName, 0, 0, hKey)

        lretval = QueryValueEx(hKey, sValueName, sValue)
        QueryValue = sValue

        lretval = RegCloseKey(hKey)
    End Function

    ''' <summary>
    ''' Writes vValue as REG_SZ or REG_DWORD. For any other type nothing is written and 0 is
    ''' returned.
    ''' </summary>
    Private Function SetValueEx(ByVal hkey As Integer, ByVal sValueName As String, _
                            ByVal lType As Integer, ByVal vValue As String) As Integer

        Dim lValue As Integer
        Dim sValue As String
        Dim lretval As Integer

        Select Case lType
            Case REG_SZ
                ' The W API takes UTF-16, so the byte count is twice the length including the
                ' terminator: "ab" becomes 3 characters and 6 bytes.
                sValue = vValue + vbNullChar
                lretval = RegSetValueExString(hkey, sValueName, 0, lType, sValue, Len(sValue) * 2)
            Case REG_DWORD
                ' This is an implicit String-to-Integer conversion, so text that is not a number
                ' throws InvalidCastException here.
                lValue = vValue
                lretval = RegSetValueExInt32(hkey, sValueName, 0, lType, lValue, 4)
        End Select
        SetValueEx = lretval
    End Function

    ''' <summary>
    ''' Reads in two passes. The first call, with no buffer, reports the value's type and its size
    ''' in bytes in cch. The second call reads into storage of that type. vValue is set only for
    ''' REG_SZ and REG_DWORD, and -1 is returned for any other type.
    ''' </summary>
    Private Function QueryValueEx(ByVal lhKey As Integer, ByVal szValueName As String, _
                                  ByRef vValue As String) As Integer

        Dim lValue As Integer
        Dim sValue As String
        Dim lretval As Integer
        Dim lValueType As Integer

        Dim cch As Integer
        lretval = RegQueryValueEx(lhKey, szValueName, 0, lValueType, 0, cch)

        Select Case lValueType
            Case REG_SZ
                ' cch counts bytes, so cch + 10 characters is more than the data needs; the text
                ' ends at its terminating null, and the unused padding after it is dropped.
                Dim s As String = New String(" "c, cch + 10)
                lretval = RegQueryValueExString(lhKey, szValueName, 0, lValueType, s, cch)
                If lretval = ERROR_NONE Then
                    vValue = Split(s, vbNullChar)(0)
                Else
                    vValue = ""
                End If
            Case REG_DWORD
                lretval = RegQueryValueExInt32(lhKey, szValueName, 0, lValueType, lValue, cch)
                If lretval = ERROR_NONE Then
                    ' A DWORD of 1 becomes "1", which is the text Main tests for the sound flag.
                    vValue = CStr(lValue)
                Else
                    vValue = ""
                End If
            Case Else
                'En fait, je vois pas ou on a du binaire bourrin
                lretval = -1
        End Select
        QueryValueEx = lretval
    End Function

    ''' <summary>
    ''' Follows the same open, write, close sequence as QueryValue, for one value of the given type.
    ''' </summary>
    Public Sub SetKeyValue(ByVal lSection As Integer, ByVal _
            sKeyName As String, ByVal sValueName As String, ByVal _
            vValueSetting As String, ByVal lValueType As Integer)

        Dim lretval As Integer
        Dim hKey As Integer

        'open the specified key
        lretval = RegOpenKeyEx(lSection, sKeyName, 0, 0, hKey)
        lretval = SetValueEx(hKey, sValueName, lValueType, _
                                vValueSetting)
        RegCloseKey(hKey)

    End Sub

End Module
