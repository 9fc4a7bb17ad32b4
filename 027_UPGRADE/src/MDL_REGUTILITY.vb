Option Compare Text

Imports Microsoft.Win32

Module MDL_REGUTILITY
#Const DebugMode = 0
    Private Const ERROR_FILE_NOT_FOUND As Short = 2
    Private Const ERROR_SUCCESS As Short = 0
    Private Const ERROR_BADDB As Short = 1009
    Private Const ERROR_BADKEY As Short = 1010
    Private Const ERROR_CANTOPEN As Short = 1011
    Private Const ERROR_CANTREAD As Short = 1012
    Private Const ERROR_CANTWRITE As Short = 1013
    Private Const ERROR_OUTOFMEMORY As Short = 14
    Private Const ERROR_INVALID_PARAMETER As Short = 87
    Private Const ERROR_ACCESS_DENIED As Short = 5
    Private Const ERROR_NO_MORE_ITEMS As Short = 259
    Private Const ERROR_MORE_DATA As Short = 234

'Types of RegistryValues
    Private Const REG_NONE As Short = 0
    Private Const REG_SZ As Short = 1
    Private Const REG_EXPAND_SZ As Short = 2
    Private Const REG_BINARY As Short = 3
    Private Const REG_DWORD As Short = 4
    Private Const REG_DWORD_LITTLE_ENDIAN As Short = 4
    Private Const REG_DWORD_BIG_ENDIAN As Short = 5
    Private Const REG_LINK As Short = 6
    Private Const REG_MULTI_SZ As Short = 7
    Private Const REG_RESOURCE_LIST As Short = 8
    Private Const REG_FULL_RESOURCE_DESCRIPTOR As Short = 9
    Private Const REG_RESOURCE_REQUIREMENTS_LIST As Short = 10

'Win32 Security API Constants
    Private Const KEY_QUERY_VALUE As Int32 = &H1 'required to query the values of a registry key.
    Private Const KEY_SET_VALUE As Int32 = &H2 'required to create, delete, or set a registry value.
    Private Const KEY_CREATE_SUB_KEY As Int32 = &H4 'required to create a subkey of a registry key.
    Private Const KEY_ENUMERATE_SUB_KEYS As Int32 = &H8 'required to enumerate the subkeys of a registry key.
    Private Const KEY_NOTIFY As Int32 = &H10  'required to request change notifications for a registry key or for subkeys of a registry key.
    Private Const KEY_CREATE_LINK As Int32 = &H20  'reserved for system use.

'Key Sam Values used to return correct handle values when opening keys
    Private Const READ_CONTROL As Int32 = &H20000
    Private Const WRITE_DAC As Int32 = &H40000
    Private Const WRITE_OWNER As Int32 = &H80000
    Private Const SYNCHRONIZE As Int32 = &H100000

    Private Const STANDARD_RIGHTS_REQUIRED As Int32 = &HF0000

'Security Access Mask key and constant that is ORed with all other 'access key masks
    Private Const STANDARD_RIGHTS_READ As Int32 = &H20000
    Private Const STANDARD_RIGHTS_WRITE As Int32 = &H20000
    Private Const STANDARD_RIGHTS_EXECUTE As Int32 = &H20000

    Private Const KEY_READ As Int32 = ((STANDARD_RIGHTS_READ Or KEY_QUERY_VALUE Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY) And (Not SYNCHRONIZE))
    Private Const KEY_WRITE As Int32 = ((STANDARD_RIGHTS_WRITE Or KEY_SET_VALUE Or KEY_CREATE_SUB_KEY) And (Not SYNCHRONIZE))
    Private Const KEY_EXECUTE As Int32 = ((KEY_READ) And (Not SYNCHRONIZE))
    Private hKey As Int32 'Handle of open or created key
    Private MainKeyHandle As Int32 'Handle of main key that we are using
    Private rtn As Int32 'Return value
    Private lBuffer As Int32 'Buffer to store returned variables
    Private sBuffer As String 'Buffer to store returned variables

    Private lBufferSize As Int32 'Buffer size
    Private lDataSize As Int32

    Private ByteArray() As Byte

    Public info As Object
    Public g As Object
    Public allcharacters As Object
    Public molestate() As Object

#If DebugMode = 1 Then
    Private Const DisplayErrorMsg As Boolean = True
#Else
    ''' <summary>
    ''' DebugMode is 0, so the error boxes in these routines stay hidden; only ParseKey's format
    ''' message is always shown.
    ''' </summary>
    Private Const DisplayErrorMsg As Boolean = False
#End If

    Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Int32, ByVal lpSubKey As String, ByVal ulOptions As Int32, ByVal samDesired As Int32, ByRef phkResult As Int32) As Int32
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Int32) As Int32
    Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Int32, ByVal lpSubKey As String, ByRef phkResult As Int32) As Int32
    Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Int32, ByVal lpSubKey As String) As Int32
    Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal lpReserved As Int32, ByRef lpType As Int32, ByVal lpData As String, ByRef lpcbData As Int32) As Int32
    ''' <summary>
    ''' Overload with ByRef Int32 data, so a DWORD is read straight into an Int32 variable.
    ''' </summary>
    Declare Function RegQueryValueExA Lib "advapi32.dll" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal lpReserved As Int32, ByRef lpType As Int32, ByRef lpData As Int32, ByRef lpcbData As Int32) As Int32
    Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal Reserved As Int32, ByVal dwType As Int32, ByVal lpData As String, ByVal cbData As Int32) As Int32

    Declare Function RegSetValueExA Lib "advapi32.dll" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal Reserved As Int32, ByVal dwType As Int32, ByRef lpData As Int32, ByVal cbData As Int32) As Int32

    ''' <summary>
    ''' Same entry point as RegSetValueExA, declared ByRef Byte so that passing the first array
    ''' element hands the API the address of the byte data.
    ''' </summary>
    Declare Function RegSetValueExB Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal Reserved As Int32, ByVal dwType As Int32, ByRef lpData As Byte, ByVal cbData As Int32) As Int32
    Public Structure FILETIME
        Dim lLowDateTime As Int32
        Dim lHighDateTime As Int32
    End Structure



    Public Function SetDWORDValue(ByRef SubKey As String, ByRef Entry As String, ByRef Value As Int32) As Object

        'Purpose  : Sets the specified DWORD value
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value
        '           Value....the new value
        ParseKey(SubKey, MainKeyHandle)
        ' MainKeyHandle is module-level and shared by all these routines; ParseKey sets it to 0
        ' when the name fails its format check.
        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Set Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_WRITE, hKey)
            If rtn = ERROR_SUCCESS Then
                ' cbData 4 is the byte size of the Int32 value.
                rtn = RegSetValueExA(hKey, Entry, 0, REG_DWORD, Value, 4)
                If rtn <> ERROR_SUCCESS Then
                    If DisplayErrorMsg = True Then
                        MsgBox(ErrorMsg(rtn), MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                    End If
                End If
                rtn = RegCloseKey(hKey)
            Else
                If DisplayErrorMsg = True Then
                    MsgBox(ErrorMsg(rtn), MsgBoxStyle.OkOnly)
                End If
            End If
        End If
    End Function

    Public Function KeyExists(ByRef SubKey As String, ByRef Entry As String) As Boolean

        'Purpose  : Returns if the specified key exists
        'Returns  : True if the key exists, or False if it does not exist
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value

        ParseKey(SubKey, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Query Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)
            ' Success of opening with read access is the whole test; the handle is closed at once.
            If rtn = ERROR_SUCCESS Then
                rtn = RegCloseKey(hKey)
                KeyExists = True
            Else
                KeyExists = False
            End If
        Else
            KeyExists = False
        End If

    End Function

    ''' <summary>
    ''' Returns an Int32 on success, the string "Error" on a failed open or read, and Nothing when
    ''' the hive name was not recognised, so callers must check the type.
    ''' </summary>
    Public Function GetDWORDValue(ByRef SubKey As String, ByRef Entry As String) As Object

        'Purpose  : Gets the specified DWORD value
        'Returns  : The value of the key, or "Error" if an error occurred
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value

        ParseKey(SubKey, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing

            'Open specified key directly below the main key specified above
            'with Query Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)

            If rtn = ERROR_SUCCESS Then
                ' A constant passed to the ByRef type argument goes through a temporary, so the
                ' type written back by the API is discarded. lBuffer is module-level and holds the
                ' last value read.
                rtn = RegQueryValueExA(hKey, Entry, 0, REG_DWORD, lBuffer, 4)

                If rtn = ERROR_SUCCESS Then
                    rtn = RegCloseKey(hKey)

                    GetDWORDValue = lBuffer
                Else
                    GetDWORDValue = "Error"
                    If DisplayErrorMsg = True Then
                        MsgBox(ErrorMsg(rtn), MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                    End If
                    rtn = RegCloseKey(hKey)
                End If
            Else
                GetDWORDValue = "Error"
                If DisplayErrorMsg = True Then
                    MsgBox(ErrorMsg(rtn), MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                End If
            End If
        End If
    End Function

    Public Function SetBinaryValue(ByRef SubKey As String, ByRef Entry As String, ByRef Value As String)

        Dim i As Object

        'Purpose  : Sets the specified binary value
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value
        '           Value....the new value

        ParseKey(SubKey, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Set Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_WRITE, hKey)
            If rtn = ERROR_SUCCESS Then
                lDataSize = Len(Value)
                ' ReDim to lDataSize gives indices 0 to lDataSize; the data fills 1 to lDataSize
                ' and index 0 stays unused, so the API gets ByteArray(1) and lDataSize bytes. For
                ' "AB" the array has 3 slots and the bytes go to 1 and 2. An empty Value leaves
                ' only index 0, so ByteArray(0) is passed with a size of 0.
                ReDim ByteArray(lDataSize)
                For i = 1 To lDataSize
                    ' Asc gives the character code in the current ANSI code page, so each
                    ' character becomes one byte.
                    ByteArray(i) = Asc(Mid(Value, i, 1))
                Next i
                rtn = RegSetValueExB(hKey, Entry, 0, REG_BINARY, ByteArray(Math.Min(1, lDataSize)), lDataSize)
                If rtn <> ERROR_SUCCESS Then
                    If DisplayErrorMsg = True Then
                        MsgBox(ErrorMsg(rtn))
                    End If
                End If
                rtn = RegCloseKey(hKey)
            Else
                If DisplayErrorMsg = True Then
                    MsgBox(ErrorMsg(rtn))
                End If
            End If
        End If
    End Function

    Public Function GetBinaryValue(ByRef SubKey As String, ByRef Entry As String) As Object

        'Purpose  : Gets the specified binary value
        'Returns  : The value of the key, or "Error" if an error occurred
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value

        ParseKey(SubKey, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Query Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)

            If rtn = ERROR_SUCCESS Then
                'First get the length of the data
                lBufferSize = 1 'Just setting it to one to get the correct size back
                ' With the buffer too small, RegQueryValueEx returns ERROR_MORE_DATA and writes
                ' the needed size to lBufferSize; the return code of this size query is not
                ' checked. A 16-byte value leaves lBufferSize at 16, and the buffer below gets 16
                ' spaces.
                rtn = RegQueryValueEx(hKey, Entry, 0, REG_BINARY, 0, lBufferSize)

                sBuffer = Space(lBufferSize)
                rtn = RegQueryValueEx(hKey, Entry, 0, REG_BINARY, sBuffer, lBufferSize)

                If rtn = ERROR_SUCCESS Then
                    rtn = RegCloseKey(hKey)

                    GetBinaryValue = sBuffer
                Else
                    GetBinaryValue = "Error"
                    If DisplayErrorMsg = True Then
                        MsgBox(ErrorMsg(rtn))
                    End If
                    rtn = RegCloseKey(hKey)
                End If
            Else
                GetBinaryValue = "Error"
                If DisplayErrorMsg = True Then
                    MsgBox(ErrorMsg(rtn))
                End If
            End If
        End If
    End Function

    Public Function DeleteKey(ByRef KeyName As String)
        'Purpose  : Deletes the specified key
        'Arguments: KeyName...the full path to the key

        ParseKey(KeyName, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Set Value access
            rtn = RegOpenKeyEx(MainKeyHandle, KeyName, 0, KEY_WRITE, hKey)
            If rtn = ERROR_SUCCESS Then
                ' The earlier open with write access acts as the existence check; the delete
                ' itself uses the hive handle and the relative path. The delete result is
                ' overwritten by RegCloseKey, so no status reaches the caller.
                rtn = RegDeleteKey(MainKeyHandle, KeyName)
                rtn = RegCloseKey(hKey)
            End If
        End If
    End Function

    ''' <summary>
    ''' Option Compare Text lets the Select Case match hive names in any letter case. An
    ''' unrecognised name leaves the result at 0, which every caller reads as a failed parse.
    ''' </summary>
    Public Function GetMainKeyHandle(ByRef MainKeyName As String) As Int32

        'Purpose  : Returns a valid handle for a given registry key
        'Returns  : The handle of the main key required
        'Arguments: MainKeyName...the name of the main key
        '           HKEY_CLASSES_ROOT
        '           HKEY_LOCAL_MACHINE
        '           HKEY_CURRENT_USER
        '           HKEY_USERS
        '           HKEY_PERFORMANCE_DATA
        '           HKEY_CURRENT_CONFIG
        '           HKEY_DYN_DATA

        Select Case MainKeyName
            Case "HKEY_CLASSES_ROOT"
                GetMainKeyHandle = &H80000000
            Case "HKEY_CURRENT_USER"
                GetMainKeyHandle = &H80000001
            Case "HKEY_LOCAL_MACHINE"
                GetMainKeyHandle = &H80000002
            Case "HKEY_USERS"
                GetMainKeyHandle = &H80000003
            Case "HKEY_PERFORMANCE_DATA"
                GetMainKeyHandle = &H80000004
            Case "HKEY_CURRENT_CONFIG"
                GetMainKeyHandle = &H80000005
            Case "HKEY_DYN_DATA"
                GetMainKeyHandle = &H80000006
        End Select

    End Function

    Public Function ErrorMsg(ByRef lErrorCode As Int32) As String

        Select Case lErrorCode
            Case ERROR_BADDB, &H3F7
                ErrorMsg = "The Registry Database is corrupt!"
            Case ERROR_FILE_NOT_FOUND, ERROR_BADKEY
                ErrorMsg = "Bad Key Name"
            Case ERROR_CANTOPEN
                ErrorMsg = "Can't Open Key"
            Case ERROR_CANTREAD, 4
                ErrorMsg = "Can't Read Key"
            Case ERROR_ACCESS_DENIED
                ErrorMsg = "Access to this key is denied"
            Case ERROR_CANTWRITE
                ErrorMsg = "Can't Write Key"
            Case 8, ERROR_OUTOFMEMORY
                ErrorMsg = "Out of memory"
            Case ERROR_INVALID_PARAMETER
                ErrorMsg = "Invalid Parameter"
            Case ERROR_MORE_DATA
                ErrorMsg = "There is more data than the buffer has been allocated to hold."
            Case Else
                ' ERROR_NO_MORE_ITEMS has no case of its own and lands here. Str puts a leading
                ' space before a positive number, so code 300 reads "Undefined Error Code:   300"
                ' with three spaces.
                ErrorMsg = "Undefined Error Code:  " & Str(lErrorCode)
        End Select
    End Function

    Public Function GetStringValue(ByRef SubKey As String, ByRef Entry As String) As Object

        'Purpose  : Gets the specified String value
        'Example  : MsgBox "CoolSwitch is currently: " & GetStringValue("HKEY_CURRENT_USER\Control Panel\Desktop", "CoolSwitch")
        'Returns  : The value of the key, or "Error" if an error occurred
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value

        ParseKey(SubKey, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Query Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)

            If rtn = ERROR_SUCCESS Then
                ' The buffer is fixed at 255 characters; a longer value comes back as
                ' ERROR_MORE_DATA and the function returns "Error".
                sBuffer = Space(255)
                lBufferSize = Len(sBuffer)
                rtn = RegQueryValueEx(hKey, Entry, 0, REG_SZ, sBuffer, lBufferSize)

                If rtn = ERROR_SUCCESS Then
                    rtn = RegCloseKey(hKey)

                    sBuffer = RTrim(sBuffer)
                    ' After success lBufferSize counts the bytes copied including the terminating
                    ' null, so one less drops it. For "abc", lBufferSize is 4 and the result is
                    ' "abc"; an empty value gives lBufferSize 1 and "".
                    GetStringValue = Left(sBuffer, lBufferSize - 1)
                Else
                    GetStringValue = "Error"
                    If DisplayErrorMsg = True Then
                        MsgBox(ErrorMsg(rtn))
                    End If
                    rtn = RegCloseKey(hKey)
                End If
            Else
                GetStringValue = "Error"
                If DisplayErrorMsg = True Then
                    MsgBox(ErrorMsg(rtn))
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Splits a full path at its first backslash into a hive handle and the rest, and rewrites the
    ''' caller's KeyName in place through ByRef. For "HKEY_LOCAL_MACHINE\Software\App", i is 19, the
    ''' handle comes from "HKEY_LOCAL_MACHINE" and KeyName becomes "Software\App".
    ''' </summary>
    Private Sub ParseKey(ByRef KeyName As String, ByRef Keyhandle As Int32)
        'Purpose  : Parses the full string name into usable values

        Dim i As Int16

        i = InStr(KeyName, "\")

        ' Option Compare Text makes this prefix test case-insensitive. A rejected name shows this
        ' box whatever DisplayErrorMsg says, and returns with Keyhandle set to 0.
        If Left(KeyName, 5) <> "HKEY_" Or Right(KeyName, 1) = "\" Then
            MsgBox("Incorrect Format:" & vbLf & vbLf & KeyName)
            Keyhandle = 0
            Exit Sub
        End If

        ' A bare hive name leaves an empty subkey, so the callers open the hive itself.
        If i = 0 Then
            Keyhandle = GetMainKeyHandle(KeyName)
            KeyName = ""
        Else
            Keyhandle = GetMainKeyHandle(Left(KeyName, i - 1))
            KeyName = Right(KeyName, Len(KeyName) - i)
        End If

    End Sub

    Public Function CreateKey(ByRef SubKey As String)
        'Purpose  : Creates the specified key
        'Arguments: SubKey...the path to the key

        ParseKey(SubKey, MainKeyHandle)
        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            ' RegCreateKey also opens the key when it already exists, so calling this for an
            ' existing path succeeds.
            rtn = RegCreateKey(MainKeyHandle, SubKey, hKey)
            If rtn = ERROR_SUCCESS Then
                rtn = RegCloseKey(hKey)
            End If
        End If

    End Function

    Public Function SetStringValue(ByRef SubKey As String, ByRef Entry As String, ByRef Value As String)

        'Purpose  : Sets the specified String value
        'Arguments: SubKey...the path to the key
        '           Entry....the name of the value
        '           Value....the new value
        'Notes    : All strings stored must be REG_SZ.  REG_EXPAND_SZ is not
        '           supported.

        ParseKey(SubKey, MainKeyHandle)

        If MainKeyHandle <> 0 Then 'then we have a successful parsing
            'Open specified key directly below the main key specified above
            'with Set Value access
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_WRITE, hKey)
            If rtn = ERROR_SUCCESS Then
                ' Len(Value) counts characters only, so one is added for the terminating null.
                rtn = RegSetValueEx(hKey, Entry, 0, REG_SZ, Value, Len(Value) + 1)
                If rtn <> ERROR_SUCCESS Then
                    If DisplayErrorMsg = True Then
                        MsgBox(ErrorMsg(rtn))
                    End If
                End If
                rtn = RegCloseKey(hKey)
            Else
                If DisplayErrorMsg = True Then
                    MsgBox(ErrorMsg(rtn))
                End If
            End If
        End If
    End Function

    Function GetRegValue(ByVal Hive As RegistryHive,
                     ByVal Key As String,
                     ByVal ValueName As String,
                     Optional ByRef ErrInfo As String = "") As String

        Dim objBaseKey As RegistryKey
        Dim objSubKey As RegistryKey
        Dim objValue As String

        ' A Hive value not listed leaves objBaseKey as Nothing; the call inside Try then throws
        ' and ErrInfo receives the exception message.
        Select Case Hive
            Case RegistryHive.ClassesRoot
                objBaseKey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                objBaseKey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                objBaseKey = Registry.CurrentUser
            Case RegistryHive.DynData
                objBaseKey = Registry.DynData
            Case RegistryHive.LocalMachine
                objBaseKey = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                objBaseKey = Registry.PerformanceData
            Case RegistryHive.Users
                objBaseKey = Registry.Users
        End Select

        Try
            objSubKey = objBaseKey.OpenSubKey(Key)

            If Not objSubKey Is Nothing Then
                ' OpenSubKey and GetValue return Nothing for a missing key or value, leaving
                ' objValue as Nothing. GetValue returns Object; a numeric value is converted to
                ' its text, and a value that cannot become a String throws inside Try.
                objValue = objSubKey.GetValue(ValueName)
            End If

        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            ' Nothing compares equal to "" here, so a missing key or value sets this message; an
            ' ErrInfo already filled by an exception or by the caller is kept.
            If ErrInfo = "" And objValue = "" Then
                ErrInfo = "No value found for requested registry key"
            End If
        End Try

        Return objValue
    End Function

    ''' <summary>
    ''' Writes a string value, creating Key under Hive when it is missing. Returns False when the
    ''' registry refuses the write.
    ''' </summary>
    Function WriteToRegistry(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, ByVal Value As String) As Boolean
        Try
            Using objSubKey As RegistryKey = RegistryKey.OpenBaseKey(Hive, RegistryView.Default).CreateSubKey(Key)
                objSubKey.SetValue(ValueName, Value)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function



End Module
