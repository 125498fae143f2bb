Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Module modConfig
    '
    ' Some Support Routines
    '
    ' its just a nice module of routines thats all.

    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Boolean
    End Structure

    Private Const KEY_READ As Integer = &H20019
    Private Const KEY_ALL_ACCESS As Integer = &H3F

    Private Const S_OK As Short = 0
    Private Const REG_DWORD As Short = 4
    Private Const REG_OPTION_NON_VOLATILE As Short = 0

    Private Const ERROR_NONE As Short = 0
    Private Const ERROR_BADKEY As Short = 2
    Private Const ERROR_ACCESS_DENIED As Short = 8

    Private Const ERROR_SUCCESS As Short = 0

    Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    ''' <summary>
    ''' RegQueryValueExA is declared three ways, differing only in how lpData is passed: a raw
    ''' integer pointer by value (so a null can be given to ask only for the type and size), a
    ''' string buffer, or an integer by reference for a DWORD value.
    ''' </summary>
    Private Declare Function RegQueryValueExNULL Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As Integer, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegQueryValueExString Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Private Declare Function RegQueryValueExLong Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' RegCreateKeyEx takes this structure by reference, so its fields must keep the Win32
    ''' SECURITY_ATTRIBUTES order: length, descriptor pointer, inherit flag.
    ''' </summary>
    Private Declare Function RegCreateKeyEx Lib "advapi32" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Private Declare Function RegSetValueEx Lib "advapi32" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Private Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpValue As Integer, ByVal cbData As Integer) As Integer
    Public Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As IntPtr, ByVal lpSubKey As String) As Integer
    Public Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As IntPtr, ByVal lpValueName As String) As Integer


    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Any runtime error is swallowed by On Error Resume Next, and the function then returns
    ''' Nothing. The result comes from GetRegistryString with a fixed key path, the value name, and
    ''' two empty strings.
    ''' </summary>
    Public Function GetLocalDomainName(Optional ByRef sServer As String = "") As Object
        On Error Resume Next
        GetLocalDomainName = GetRegistryString("SOFTWARE\cylatia\cylatia\connectors\smtp", "Local Domain Name", "", "")

    End Function

    Public Function GetNodeName() As String
        Dim tmp As String
        Dim Ret As Integer
        Dim Size As Integer

        ' The 41-space buffer is filled by the API, and Size is passed by reference so that on
        ' success it holds the length of the name without the terminating null.
        tmp = VB.Space(41)
        Size = Len(tmp)

        Ret = GetComputerName(tmp, Size)
        If Ret <> 0 Then
            ' If the call succeeds with a name like "HOST1", Size becomes 5, and Left drops the
            ' trailing padding.
            GetNodeName = VB.Left(tmp, Size)
        Else
            GetNodeName = ""
        End If

    End Function

    Public Function GetLongFilename(ByVal sShortName As String) As String

        '--- Returns the long filename, given a short or long filename
        '    if no match then blank is returned

        Dim sFileSubPath As String, sAns As String
        Dim iBSpos As Short

        sAns = ""
        sFileSubPath = ""
        ' A trailing backslash is added so the last path component is also ended by a separator
        ' and gets processed by the loop.
        sShortName = sShortName & "\"

        ' The search starts at position 4, which assumes a drive prefix such as "C:\" fills
        ' positions 1 to 3.
        iBSpos = InStr(4, sShortName, "\")  'first BSlash after "c:\"
        Do Until iBSpos = 0
            ' Each growing prefix goes to Dir, which returns the long name of its final component.
            ' The Hidden, System and Directory flags let folders and hidden entries match. If any
            ' step fails to match, the whole result is blank.
            sAns = Dir(Left(sShortName, iBSpos - 1), FileAttribute.Hidden Or FileAttribute.System Or FileAttribute.Directory)
            If sAns = "" Then
                GetLongFilename = ""
                Exit Function
            End If
            sFileSubPath = sFileSubPath & "\" & sAns
            iBSpos = InStr(iBSpos + 1, sShortName, "\") 'find next BSlash
        Loop
        ' The drive letter and colon are kept from the input. For example, "C:\PROGRA~1\a.txt"
        ' resolves to "C:\Program Files\a.txt".
        GetLongFilename = Left(sShortName, 2) & sFileSubPath


    End Function

    Public Function LaunchDocument(ByRef DocumentName As String) As Integer

        ' The file opens with the "open" verb and show command 1 (normal window). The raw
        ' ShellExecute result is returned to the caller, where values above 32 mean success.
        LaunchDocument = ShellExecute(0, "open", DocumentName, vbNullString, vbNullString, 1)

    End Function

End Module
