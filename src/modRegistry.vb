Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modRegistry

    ' constants that are related to the registry access
    Public Const REG_SZ As Short = 1
    Public Const REG_EXPAND_SZ As Short = 2
    Public Const REG_DWORD As Short = 4
    Public Const REG_OPTION_NON_VOLATILE As Short = 0
    Public Const READ_CONTROL As Integer = &H20000
    Public Const KEY_QUERY_VALUE As Integer = &H1
    Public Const KEY_SET_VALUE As Integer = &H2
    Public Const KEY_CREATE_SUB_KEY As Integer = &H4
    Public Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Public Const KEY_NOTIFY As Integer = &H10
    Public Const KEY_CREATE_LINK As Integer = &H20
    Public Const KEY_READ As Double = 131097
    Public Const KEY_WRITE As Single = 131078
    Public Const KEY_EXECUTE As Integer = 131097
    Public Const KEY_ALL_ACCESS As Double = 131135
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const ERROR_NONE As Short = 0
    Public Const ERROR_BADKEY As Short = 2
    Public Const ERROR_ACCESS_DENIED As Short = 8
    Public Const ERROR_SUCCESS As Short = 0
    Public Const ERROR_NO_MORE_ITEMS As Short = 259
    Public Const BUFFER_SIZE As Integer = 255

    ' general constants
    Public Const S_OK As Short = 0

    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As IntPtr) As Integer
    ''' <summary>
    ''' The "A" entry points marshal strings as ANSI. The three RegQueryValueEx aliases differ only
    ''' in how lpData is passed: a null pointer, a string buffer or an Integer.
    ''' </summary>
    Public Declare Function RegQueryValueExNULL Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As Integer, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegQueryValueExString Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegQueryValueExLong Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As IntPtr) As Integer
    Public Declare Function RegCreateKeyEx Lib "advapi32" Alias "RegCreateKeyExA" (ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As IntPtr, ByRef lpdwDisposition As Integer) As Integer
    Public Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegSetValueEx Lib "advapi32" Alias "RegSetValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpValue As Integer, ByVal cbData As Integer) As Integer
    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Boolean
    End Structure

    ' Keep track of whether the process architecture is 32 bit or 64 bit
    Public ProcessorArchitecture As Integer = 0

    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the next one runs, so a failed open
    ''' still flows into the query and close calls.
    ''' </summary>
    Public Function GetRegistryLong(ByVal sKeyName As String, ByVal szValueName As String, Optional ByRef lDefault As Integer = 0, Optional ByRef sHost As String = "", Optional ByVal HKEY_Root As Integer = HKEY_LOCAL_MACHINE, Optional ByVal ProcessorArchitecture As Integer = 0) As Integer
        ' Retrieves integer value from registry

        On Error Resume Next

        ' check for 64 bit architecture and set key node as required
        If (ProcessorArchitecture = 0) Then
            If (IntPtr.Size > 4) Then
                If (HKEY_Root = HKEY_LOCAL_MACHINE) Then
                    sKeyName = Replace(sKeyName, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia")
                End If
            End If
        End If

        Dim lRetVal As Integer, hKey As IntPtr, lLongData As Integer, lDataTypeValue As Integer, lValueLength As Integer
        Dim sValue As String

        If Len(sHost) > 0 And UCase(sHost) <> "LOCALHOST" Then
            ' The remote component is bound late, so its members are resolved at run time and need
            ' Option Strict Off.
            Dim oSetting As Object = CreateObject("MEAOSO.Setting")

            With oSetting
                .Host = sHost
                .hKey = sKeyName
                .ValueName = szValueName
                .Value = ""

                .SetHost()
                lRetVal = .GetRegistryword()
                ' The remote status in lRetVal is not checked, and lDefault is never applied on
                ' this path.
                GetRegistryLong = .Value
            End With

            oSetting = Nothing
        Else
            ' Read requested registry value for the current host
            lRetVal = RegOpenKeyEx(HKEY_Root, sKeyName, 0, KEY_EXECUTE, hKey)
            ' Passing 0 as the data pointer asks only for the value's type and byte size, which
            ' later decide the branch and the read length.
            lRetVal = RegQueryValueExNULL(hKey, szValueName, 0, lDataTypeValue, 0, lValueLength)
            sValue = New String(Chr(0), lValueLength)

            Select Case lDataTypeValue

                Case REG_DWORD
                    ' lValueLength still holds the size from the first query, 4 for a DWORD.
                    lRetVal = RegQueryValueExLong(hKey, szValueName, 0, lDataTypeValue, lLongData, lValueLength)

                    If lRetVal <> 0 Then
                        GetRegistryLong = lDefault
                    Else
                        GetRegistryLong = lLongData
                    End If

                ' A missing key or value leaves the type at 0 and lands here, returning lDefault.
                Case Else
                    GetRegistryLong = lDefault
            End Select

            lRetVal = RegCloseKey(hKey)
        End If
    End Function

    Public Function GetRegistryString(ByVal sKeyName As String, ByVal szValueName As String, Optional ByVal DefaultValue As String = "", Optional ByVal sHost As String = "") As String
        ' Returns a registry value for the master host.

        Dim lRetVal As Integer, sValue As String
        Dim oSetting As Object

        sValue = ""
        ' Callers pass the path without a root. The remote branch also receives this prefixed
        ' form, while the other remote calls get the bare path.
        sKeyName = "HKEY_LOCAL_MACHINE\" & sKeyName

        Try
            ' A Nothing host throws on .Length, and the Catch returns DefaultValue.
            If sHost.Length > 0 And sHost.ToUpper() <> "LOCALHOST" Then
                oSetting = CreateObject("MEAOSO.Setting")
                With oSetting
                    .Host = sHost
                    .hKey = sKeyName
                    .ValueName = szValueName
                    .Value = ""
                    .SetHost()
                    lRetVal = .GetRegistryString()
                    GetRegistryString = .Value
                End With

                oSetting = Nothing

            Else

                ' check for 64 bit architecture and set key node as required
                If (ProcessorArchitecture = 0) Then

                    If (IntPtr.Size > 4) Then
                        ' Leaves a path that already names Wow6432Node untouched. The Text compare
                        ' below redirects any casing of "SOFTWARE\CylaTia", unlike the other
                        ' methods, whose Replace matches exact case only.
                        If (Not (sKeyName.Contains("SOFTWARE\Wow6432Node\CylaTia"))) Then
                            sKeyName = Replace(sKeyName, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia", 1, -1, CompareMethod.Text)
                        End If

                        ' display data from 64 bit registry key
                        sValue = My.Computer.Registry.GetValue(sKeyName, szValueName, DefaultValue)

                    Else

                        ' display data from 32 bit registry key
                        sValue = My.Computer.Registry.GetValue(sKeyName, szValueName, DefaultValue)

                    End If

                Else
                    ' display data from 32 bit registry key
                    sValue = My.Computer.Registry.GetValue(sKeyName, szValueName, DefaultValue)
                End If

                ' No value found
                If String.IsNullOrEmpty(sValue) Then
                    GetRegistryString = DefaultValue
                Else
                    GetRegistryString = sValue
                End If
            End If

        Catch Ex As Exception
            GetRegistryString = DefaultValue
        End Try

    End Function

    Private Function GetKeyRootAsString(ByVal KeyRoot As Integer) As String
        Select Case KeyRoot
            Case modRegistry.HKEY_CLASSES_ROOT
                GetKeyRootAsString = "HKEY_CLASSES_ROOT"
            Case modRegistry.HKEY_CURRENT_USER
                GetKeyRootAsString = "HKEY_CURRENT_USER"
            Case modRegistry.HKEY_LOCAL_MACHINE
                GetKeyRootAsString = "HKEY_LOCAL_MACHINE"
            Case modRegistry.HKEY_USERS
                GetKeyRootAsString = "HKEY_USERS"
            Case modRegistry.HKEY_PERFORMANCE_DATA
                GetKeyRootAsString = "HKEY_PERFORMANCE_DATA"
            ' Unknown roots map to HKEY_CLASSES_ROOT, so a wrong KeyRoot writes there instead of
            ' failing.
            Case Else
                ' Default case
                GetKeyRootAsString = "HKEY_CLASSES_ROOT"
        End Select

    End Function

    Public Function UpdateKey(ByRef KeyRoot As Integer, ByRef sKeyName As String, ByRef SubKeyName As String, ByRef SubKeyValue As String, ByVal lType As Integer, Optional ByVal ProcessorArchitecture As Integer = 0) As Boolean
        ' --------------------------------------------------------
        ' UpdateKey:
        '   Purpose:  Creates/Sets a new SubKey Value
        '   Inputs:   KeyRoot     - Handle to open HKEY Registry key
        '             sKeyName    - Path to the key to query
        '             SubKeyName  - Name of the value to add
        '             SubKeyValue - Value to add
        '             lType       - Type of value (REG_SZ, REG_DWORD, etc)
        ' --------------------------------------------------------

        ' check for 64 bit architecture and set key node as required
        Dim sKeyNameInternal = sKeyName

        ' Redirection here applies only under HKEY_LOCAL_MACHINE, as in GetKeyValue. The delete
        ' methods rewrite the path for any root.
        If (KeyRoot = modRegistry.HKEY_LOCAL_MACHINE) Then
            If (ProcessorArchitecture = 0) Then
                If (IntPtr.Size > 4) Then
                    sKeyNameInternal = Replace(sKeyNameInternal, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia")
                End If
            End If
        End If

        Dim sPath As String = modRegistry.GetKeyRootAsString(KeyRoot) & "\" & sKeyNameInternal
        Try

            Select Case lType
                Case modRegistry.REG_DWORD
                    ' Non-numeric text or a number outside the Int32 range throws, and UpdateKey
                    ' returns False without writing.
                    Dim lValue As Integer = Convert.ToInt32(SubKeyValue)
                    ' Registry.SetValue creates the key path if it does not yet exist.
                    Registry.SetValue(sPath, SubKeyName, lValue, Microsoft.Win32.RegistryValueKind.DWord)
                Case modRegistry.REG_SZ
                    Registry.SetValue(sPath, SubKeyName, SubKeyValue, Microsoft.Win32.RegistryValueKind.String)
                Case modRegistry.REG_EXPAND_SZ
                    Registry.SetValue(sPath, SubKeyName, SubKeyValue, Microsoft.Win32.RegistryValueKind.ExpandString)
                Case Else
                    Registry.SetValue(sPath, SubKeyName, SubKeyValue, Microsoft.Win32.RegistryValueKind.String)
            End Select
            UpdateKey = True

        Catch ex As Exception
            UpdateKey = False
        End Try

    End Function

    Public Function GetKeyValue(ByRef KeyRoot As Integer, ByRef sKeyName As String, ByRef SubKeyRef As String, Optional ByVal ProcessorArchitecture As Integer = 0) As String
        ' --------------------------------------------------------
        ' GetKeyValue:
        '   Purpose:  Returns the associated pair for a given subkey
        '   Inputs:   KeyRoot    - Handle to open HKEY Registry key
        '             sKeyName   - Path to the key to query
        '             SubKeyRef  - SubKey to get pair for
        '   Outputs:  Returns Pair value if successful.
        ' --------------------------------------------------------
        Dim hKey As IntPtr
        Dim lResult As Integer
        Dim lValueType As Integer
        Dim strBuf As String
        Dim lDataBufSize As Integer

        ' check for 64 bit architecture and set key node as required
        Dim sKeyNameInternal = sKeyName

        If (ProcessorArchitecture = 0 And KeyRoot = modRegistry.HKEY_LOCAL_MACHINE) Then
            If (IntPtr.Size > 4) Then
                sKeyNameInternal = Replace(sKeyNameInternal, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia")
            End If
        End If

        ' Prepare the parameters for the Reg Query        
        Dim rvResult As String = ""

        ' Open the key and get it's handle
        lResult = RegOpenKeyEx(KeyRoot, sKeyNameInternal, 0, KEY_READ, hKey)

        ' An unopenable key yields Nothing, not an empty string.
        If lResult <> modRegistry.ERROR_SUCCESS Then
            GetKeyValue = Nothing
            lResult = RegCloseKey(hKey)
            Exit Function
        End If

        ' nulls needed for when we deal with strings
        strBuf = New String(Chr(0), 1024)
        lDataBufSize = 1024

        ' Get the value and it's type
        lResult = RegQueryValueEx(hKey, SubKeyRef, 0, lValueType, strBuf, lDataBufSize)

        ' This also fails when the value is larger than the 1024-byte buffer.
        If lResult <> modRegistry.ERROR_SUCCESS Then
            GetKeyValue = Nothing
            lResult = RegCloseKey(hKey)
            Exit Function
        Else
            ' Keeps only the text before the first Chr(0), so "abc" followed by nulls becomes
            ' "abc". A DWORD keeps all the bytes that the query reported, zeros included.
            strBuf = Left(strBuf, If(lValueType = modRegistry.REG_DWORD, lDataBufSize, InStr(strBuf, Chr(0)) - 1))
        End If

        Select Case lValueType
            Case modRegistry.REG_SZ ' For string values
                rvResult = strBuf
            Case modRegistry.REG_EXPAND_SZ ' For string values
                rvResult = strBuf
            Case modRegistry.REG_DWORD ' For dword (Integer) values
                Dim i As Integer
                ' Walks the buffer from the last character to the first and appends each
                ' character's code as two hex digits, then prefixes "&h" for formatting.
                For i = Len(strBuf) To 1 Step -1 ' The value returned by Windows is "big-endian" so we have to reverse the bytes here
                    rvResult = rvResult & Right("0" & Hex(Asc(Mid(strBuf, i, 1))), 2)
                Next
                rvResult = VB6.Format("&h" + rvResult, "")
        End Select

        GetKeyValue = rvResult

        ' Close the key
        lResult = RegCloseKey(hKey)

        Exit Function
    End Function

    Public Sub SetRegistryLong(ByVal sPath As String, ByVal sKey As String, ByVal sValue As String, Optional ByRef sHost As String = "", Optional ByVal HKEY_Root As Integer = HKEY_LOCAL_MACHINE, Optional ByVal ProcessorArchitecture As Integer = 0)
        ' Writes a long to the registry on eithe current or given host.

        Dim lRetVal As Integer

        If Len(sHost) > 0 And UCase(sHost) <> "LOCALHOST" Then

            Dim oSetting As Object = CreateObject("MEAOSO.Setting")

            ' Modify host registry, probably on the Engine
            With oSetting
                .Host = sHost
                .hKey = sPath
                .ValueName = sKey
                .Value = sValue
                .SetHost()
                lRetVal = .SetRegistryWord()
            End With

            oSetting = Nothing
        Else
            ' The value must parse as an Int32, because UpdateKey writes it as REG_DWORD. Its
            ' Boolean result is discarded, so a failed write is silent.
            modRegistry.UpdateKey(HKEY_Root, sPath, sKey, sValue, REG_DWORD, ProcessorArchitecture)
        End If

    End Sub

    Public Sub SetRegistryString(ByVal sPath As String, ByVal sKey As String, ByVal sValue As String, Optional ByRef sHost As String = "", Optional ByVal HKEY_Root As Integer = HKEY_LOCAL_MACHINE, Optional ByVal ProcessorArchitecture As Integer = 0)

        ' Writes a string to the registry on the current or given host.

        Dim lRetVal As Integer

        If Len(sHost) > 0 And UCase(sHost) <> "LOCALHOST" Then

            Dim oSetting As Object = CreateObject("MEAOSO.Setting")

            With oSetting
                .Host = sHost
                .hKey = sPath
                .ValueName = sKey
                .Value = sValue
                .SetHost()
                lRetVal = .SetRegistryString()
            End With

            oSetting = Nothing
        Else
            ' UpdateKey's result is discarded here as well.
            modRegistry.UpdateKey(HKEY_Root, sPath, sKey, sValue, REG_SZ, ProcessorArchitecture)
        End If
    End Sub

    Public Function RegistryKeyExists(ByVal sKeyName As String, Optional ByVal HKEY_Root As Integer = HKEY_LOCAL_MACHINE, Optional ByVal ProcessorArchitecture As Integer = 0) As Boolean
        ' Checked for existant registry key.

        On Error Resume Next

        ' check for 64 bit architecture and set key node as required
        If (ProcessorArchitecture = 0) Then
            If (IntPtr.Size > 4) Then
                If (HKEY_Root = HKEY_LOCAL_MACHINE) Then
                    sKeyName = Replace(sKeyName, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia")
                End If
            End If
        End If

        Dim hKey As IntPtr, tmp_val As Integer, lRetVal As Integer
        ' Read requested registry value for the current host
        lRetVal = RegOpenKeyEx(HKEY_Root, sKeyName, 0, KEY_EXECUTE, hKey)
        ' Only ERROR_BADKEY (2) counts as missing. Access denied (8) or any other open failure
        ' still reports the key as existing.
        RegistryKeyExists = lRetVal <> ERROR_BADKEY
        lRetVal = RegCloseKey(hKey)
    End Function

    Public Function DeleteRegistryKey(ByVal NodeRoot As String, ByVal sKeyName As String, Optional ByVal ProcessorArchitecture As Integer = 0) As Integer
        Dim lRetVal As Integer, hKey As IntPtr

        On Error Resume Next

        ' check for 64 bit architecture and set key node as required
        If (ProcessorArchitecture = 0) Then
            If (IntPtr.Size > 4) Then
                NodeRoot = Replace(NodeRoot, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia")
            End If
        End If

        ' The key is always opened under HKEY_LOCAL_MACHINE. NodeRoot is the parent path, and
        ' sKeyName is the subkey removed beneath it.
        lRetVal = RegOpenKeyEx(HKEY_LOCAL_MACHINE, NodeRoot, 0, KEY_ALL_ACCESS, hKey)
        lRetVal = RegDeleteKey(hKey, sKeyName)
        RegCloseKey(hKey)

        ' The caller receives the status of the delete call, with 0 meaning success.
        DeleteRegistryKey = lRetVal

        Return (lRetVal)
    End Function

    Public Function DeleteRegistryValue(ByVal sKeyName As String, ByVal szValueName As String, Optional ByVal ProcessorArchitecture As Integer = 0) As Integer
        Dim lRetVal As Integer, hKey As IntPtr

        On Error Resume Next

        ' check for 64 bit architecture and set key node as required
        If (ProcessorArchitecture = 0) Then
            If (IntPtr.Size > 4) Then
                sKeyName = Replace(sKeyName, "SOFTWARE\CylaTia", "SOFTWARE\Wow6432Node\CylaTia")
            End If
        End If

        lRetVal = RegOpenKeyEx(HKEY_LOCAL_MACHINE, sKeyName, 0, KEY_ALL_ACCESS, hKey)
        lRetVal = RegDeleteValue(hKey, szValueName)
        RegCloseKey(hKey)

        ' The caller receives the status of the delete call, with 0 meaning success.
        DeleteRegistryValue = lRetVal

        Return lRetVal
    End Function

    Public Function GetHKCRRegistryString(ByVal sKeyName As String, ByVal szValueName As String) As String
        On Error Resume Next

        Dim rvValue As String, lRetVal As Integer, sValue As String
        Dim lDataTypeValue As Integer, lValueLength As Integer, hKey As IntPtr

        lRetVal = RegOpenKeyEx(HKEY_CLASSES_ROOT, sKeyName, 0, KEY_EXECUTE, hKey)
        lRetVal = RegQueryValueExNULL(hKey, szValueName, 0, lDataTypeValue, 0, lValueLength)
        sValue = New String(Chr(0), lValueLength)
        lRetVal = RegQueryValueExString(hKey, szValueName, 0, lDataTypeValue, sValue, lValueLength)
        ' The reported length includes the terminating null, so the -1 drops it: "abc" gives
        ' length 4 and returns "abc". If the value is absent the length is 0, Left raises, Resume
        ' Next skips the assignment and Nothing is returned.
        rvValue = Left(sValue, lValueLength - 1)
        lRetVal = RegCloseKey(hKey)

        GetHKCRRegistryString = rvValue
    End Function

End Module
