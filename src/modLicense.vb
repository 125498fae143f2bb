''' <summary>
''' Answers licensing questions from two sources: a native library call that grants or refuses a
''' numbered service, and a license key stored in the registry. GetLicenseDetails decrypts that key
''' into a node name, CPU count, version or mode code and product code. The node-checking functions
''' compare those fields with the current node and with fixed product numbers, usually returning 1
''' when granted, 2 when the node matches but the mode or version does not, and 0 otherwise. When no
''' readable key exists, WebMailIsLicensed_old uses the evaluation-window check instead. Other
''' functions write the key and mode back to the registry, and read installed product entries, some
''' for a host name passed by the caller.
''' </summary>
Module modLicense
    Public Const gLicense_GeneralError As Short = 0
    Public Const gLicense_WrongProductOrVersion As Short = 2
    Public Const gLicense_Valid As Short = 1
    Public Const gLicense_WrongNodeName As Short = 3
    Public Const gLicense_WrongCPUCount As Short = 4

    ''' <summary>
    ''' Non-negative values name a kind of license and the negative ones name rejection reasons;
    ''' gcME_LICENSE_PERPETUAL is the value WebMailIsLicensed_old compares the key's mode field
    ''' against.
    ''' </summary>
    Public Const gcME_LICENSE_EVALUATION As Short = 0
    Public Const gcME_LICENSE_PERPETUAL As Short = 1
    Public Const gcME_LICENSE_SUBSCRIPTION As Short = 2
    Public Const gcME_LICENSE_WEBMAIL As Short = 3
    Public Const gcME_LICENSE_EXPIRED_RECENT As Short = 4

    Public Const gcME_LICENSE_BADPRODUCT As Short = -1
    Public Const gcME_LICENSE_BADVERSION As Short = -2
    Public Const gcME_LICENSE_BADNODE As Short = -3
    Public Const gcME_LICENSE_BADCPU As Short = -4
    Public Const gcME_LICENSE_EXPIRED As Short = -5

    ''' <summary>
    ''' Service numbers passed through GrantedLicense to the native library; the answer depends only
    ''' on the number, so constants that share a value always get the same answer.
    ''' </summary>
    Public Const gcMME_SERVICE_WEBMAIL As Short = 10100
    Public Const gcMME_SERVICE_WEBMAIL_ATTACHMENTS As Short = 10101
    Public Const gcMME_SERVICE_WEBADMIN As Short = 10200
    Public Const gcMME_SERVICE_SMTP As Short = 10300
    Public Const gcMME_SERVICE_POP As Short = 10400
    Public Const gcMME_SERVICE_POPC As Integer = 11200
    Public Const gcMME_SERVICE_IMAP As Short = 10500
    Public Const gcMME_SERVICE_LS As Short = 10600
    Public Const gcMME_SERVICE_MTA As Short = 10700
    Public Const gcMME_SERVICE_MTA_FILTERS As Short = 10701

    Public Const gcMME_SERVICE_HTTP As Short = 10800
    Public Const gcMME_SERVICE_MAPI As Short = 10900
    Public Const gcMME_SERVICE_MAPI_PER_SERVER As Short = 10950
    Public Const gcMME_SERVICE_PO As Short = 11100
    Public Const gcMME_SERVICE_RADMS As Integer = 11300
    Public Const gcMME_SERVICE_COLLABORATION As Integer = 11400
    Public Const gcMME_SERVICE_BANNERS = 10107
    Public Const gcMME_SERVICE_FILESTORE As Integer = 11600
    ' a few services are free on webmail license, but not serviced by the above functions
    Public Const gcMME_SERVICE_WEBMAIL_CONTACTS = 10500
    ''' <summary>
    ''' This constant, the contacts constant above and the next five all share 10500 with
    ''' gcMME_SERVICE_IMAP, so asking about any of them is the same call as asking about IMAP.
    ''' </summary>
    Public Const gcMME_SERVICE_AUTORESPONDERS = 10500
    Public Const gcMME_SERVICE_MAILBOXREDIRECTION = 10500
    Public Const gcMME_SERVICE_WEBMAIL_AUTOSIGNATURE = 10500
    Public Const gcMME_SERVICE_WEBMAIL_SPELLCHECKING = 10500
    Public Const gcMME_SERVICE_WEBMAIL_TASKS = 10500
    Public Const gcMME_SERVICE_WEBMAIL_REPORTASSPAM = 10500
    Public Const gcMME_SERVICE_WEBMAIL_SPAMRULES = 10105
    Public Const gcMME_SERVICE_CALENDAR = 10102
    Public Const gcMME_SERVICE_DKIM As Integer = 12100
    Public Const gcMME_SERVICE_SMSC As Integer = 12200
    Public Const gcMME_SERVICE_SYNCML As Integer = 12300
    Public Const gcMME_SERVICE_MOBILE As Integer = 12400
    Public Const gcMME_SERVICE_AUDITING As Integer = 12500
    Public Const gcMME_SERVICE_GROUPEDSTATS As Integer = 12600
    Public Const gcMME_SERVICE_ARCHIVING As Integer = 12700
    Public Const gcMME_SERVICE_LOGARCHIVING As Integer = 12800
    Public Const gcMME_SERVICE_ABUSEPREVENTION As Integer = 12900
    Public Const ME_SERVICE_WEBMAIL_EMBED_YOUTUBE_VIDEOS As Integer = 13101
    Public Const ME_SERVICE_WEBMAIL_MEDIA_PLAYER As Integer = 13102
    Public Const ME_SERVICE_WEBMAIL_EXPORT_CONTACTS As Integer = 13103
    Public Const ME_SERVICE_WEBMAIL_SEND_VCARD As Integer = 13104
    Public Const ME_SERVICE_WEBMAIL_ADD_NEW_RECIPIENTS As Integer = 13105
    Public Const ME_SERVICE_WEBMAIL_AUTO_SPECKCHECK As Integer = 13106
    Public Const ME_SERVICE_GLOBALFOOTERS As Integer = 13107
    Public Const ME_SERVICE_XCLIENT As Integer = 13108


    ''' <summary>
    ''' Native entry point that reports whether a numbered service is granted, taking the service
    ''' number by value as an Integer.
    ''' </summary>
    Public Declare Function LicenseGranted Lib "MEAISO.DLL" (ByVal dwService As Integer) As Integer

    ''' <summary>
    ''' The Short argument widens to Integer on the way in, and the Integer result is narrowed back
    ''' to Short, so a result outside -32768 to 32767 raises an overflow error.
    ''' </summary>
    Function GrantedLicense(ByVal iService As Short) As Short
        GrantedLicense = LicenseGranted(iService)
    End Function

    Public Function GetNumCPUs() As Integer
        GetNumCPUs = System.Environment.ProcessorCount
    End Function

    ''' <summary>
    ''' Reads the stored key, decrypts it and splits it by fixed position: characters 1-8 are the
    ''' node name, trimmed; 9-10 are the CPU count; 11-12 are the version or mode code; 13 onward is
    ''' the product code. For example, a decrypted text of MAILHOST0201300 gives MAILHOST, 2, 1 and
    ''' 300. Returns False when no key is stored or any step raises an error, and outputs assigned
    ''' before the error keep their new values.
    ''' </summary>
    Public Function GetLicenseDetails(ByRef NetBIOSName As String, ByRef CPUs As Integer, ByRef VersionCode As Integer, ByRef ProductCode As Integer) As Boolean
        Dim sDecryptedKey As String
        Dim sDecryptedLicense As String

        sDecryptedLicense = ""

        On Error GoTo GetLicenseDetails_Error

        sDecryptedKey = GetRegistryString("SOFTWARE\CylaTia\CylaTia\Registration", "License Key", "", "")
        If Len(sDecryptedKey) > 0 Then

            ' Okay, we have a key, see if it is valid (first check the product and version).
            Decrypt(sDecryptedKey, sDecryptedLicense)
            NetBIOSName = LTrim(RTrim(Left(sDecryptedLicense, 8)))
            ' CInt raises an error for text that isn't a number, which jumps to the handler and
            ' makes the function return False.
            CPUs = CInt(Mid(sDecryptedLicense, 9, 2))
            VersionCode = CInt(Mid(sDecryptedLicense, 11, 2))
            ProductCode = CInt(Mid(sDecryptedLicense, 13))
            GetLicenseDetails = True
        Else
            GetLicenseDetails = False
        End If
        Exit Function

GetLicenseDetails_Error:
        On Error Resume Next
        GetLicenseDetails = False
        Exit Function


    End Function
    ''' <summary>
    ''' Uses the same fixed-position parse and error handling as GetLicenseDetails, but takes the
    ''' key from the caller instead of the registry.
    ''' </summary>
    Public Function GetLicenseDetailsFromKey(ByRef sLicenseKey As String, ByRef NetBIOSName As String, ByRef CPUs As Integer, ByRef VersionCode As Integer, ByRef ProductCode As Integer) As Boolean
        Dim sDecryptedLicense As String

        sDecryptedLicense = ""

        On Error GoTo GetLicenseDetails_Error

        If Len(sLicenseKey) > 0 Then

            ' Okay, we have a key, see if it is valid (first check the product and version).
            Decrypt(sLicenseKey, sDecryptedLicense)
            NetBIOSName = LTrim(RTrim(Left(sDecryptedLicense, 8)))
            CPUs = CInt(Mid(sDecryptedLicense, 9, 2))
            VersionCode = CInt(Mid(sDecryptedLicense, 11, 2))
            ProductCode = CInt(Mid(sDecryptedLicense, 13))
            GetLicenseDetailsFromKey = True
        Else
            GetLicenseDetailsFromKey = False
        End If
        Exit Function

GetLicenseDetails_Error:
        On Error Resume Next
        GetLicenseDetailsFromKey = False
        Exit Function

    End Function
    ''' <summary>
    ''' The install key holds a mode field and a value separated by a colon. In RAW mode the second
    ''' field is a time in seconds since 1970-01-01, and the result is True while 90 or fewer days
    ''' have passed since then. Any other mode, or no key at all, falls back to a day-of-month rule.
    ''' </summary>
    Public Function IsWithinEvaluationWindow() As Boolean
        Dim sInstallationCode As String
        Dim sInstallationMode As String
        sInstallationCode = GetRegistryString("SOFTWARE\CylaTia\CylaTia\Registration", "Install Key", "", "")
        Dim dDays As Integer
        Dim dInstallDate As Integer

        If Len(sInstallationCode) > 0 Then
            sInstallationMode = GetListItem(sInstallationCode, ":", 1)

            If sInstallationMode = "RAW" Then

                ' If the field can't be converted to Integer, an error is raised, and with no
                ' handler here it reaches the caller.
                dInstallDate = GetListItem(sInstallationCode, ":", 2)
                ' The division yields a Double that rounds to the nearest whole number when stored
                ' in the Integer. For example, 90.4 days becomes 90 and stays True, while 90.6
                ' becomes 91 and turns False.
                dDays = (DateDiff(DateInterval.Second, #1/1/1970#, CDate(LocalToUTC(Now))) - dInstallDate) / 86400 ' days since installation
                If dDays > 90 Then
                    IsWithinEvaluationWindow = False
                Else
                    IsWithinEvaluationWindow = True
                End If
            Else
                ' Without a RAW install time, the answer depends only on today's day of the month:
                ' False on days 3, 6, 9, 10, 11 and 20, and True otherwise.
                If Day(Now) = 3 Or Day(Now) = 6 Or Day(Now) = 9 Or Day(Now) = 10 Or Day(Now) = 11 Or Day(Now) = 20 Then
                    IsWithinEvaluationWindow = False
                Else
                    IsWithinEvaluationWindow = True
                End If
            End If
        Else
            If Day(Now) = 3 Or Day(Now) = 6 Or Day(Now) = 9 Or Day(Now) = 10 Or Day(Now) = 11 Or Day(Now) = 20 Then
                IsWithinEvaluationWindow = False
            Else
                IsWithinEvaluationWindow = True
            End If
        End If


    End Function
    ''' <summary>
    ''' Answers through the native service check for webmail attachments rather than by parsing the
    ''' registry key.
    ''' </summary>
    Function WebMailIsLicensed() As Integer
        WebMailIsLicensed = GrantedLicense(gcMME_SERVICE_WEBMAIL_ATTACHMENTS)
    End Function

    ''' <summary>
    ''' Returns 1 when the key matches this node, has the perpetual mode and lists one of five
    ''' product codes. It returns 2 for a matching node with any other mode and 0 for an unlisted
    ''' product or a different node. With no readable key it returns 1 or 0 from the evaluation
    ''' window.
    ''' </summary>
    Function WebMailIsLicensed_old() As Integer
        Dim ProductCode As Integer
        Dim CPUs As Integer
        Dim LicenseMode As Integer
        Dim NetBIOSName As String
        NetBIOSName = ""

        ' The mode field is read through the VersionCode slot. A key that fails to decrypt or
        ' parse also returns False here, so it falls to the evaluation rule.
        If GetLicenseDetails(NetBIOSName, CPUs, LicenseMode, ProductCode) Then
            ' InStr returning 1 means the node name starts with the key's name field, ignoring
            ' case; for example, node MAILHOST01 matches MAILHOST.
            If InStr(1, GetNodeName, NetBIOSName, vbTextCompare) = 1 Then

                If LicenseMode = gcME_LICENSE_PERPETUAL Then

                    Select Case ProductCode
                        Case 100, 200, 300, 202, 302
                            WebMailIsLicensed_old = 1
                        Case Else
                            WebMailIsLicensed_old = 0
                    End Select
                Else
                    WebMailIsLicensed_old = 2
                End If
            Else
                WebMailIsLicensed_old = 0
            End If
        Else
            ' if there is no current license, then the evaluation rules still apply
            If IsWithinEvaluationWindow Then
                WebMailIsLicensed_old = 1
            Else
                WebMailIsLicensed_old = 0
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns 1 for a matching node with version code 1 and product 200 or 300, 2 for a matching
    ''' node with another version, and 0 in every other case, including a missing or unreadable key.
    ''' </summary>
    Function POPCIsLicensed() As Integer
        Dim ProductCode As Integer
        Dim VersionCode As Integer
        Dim CPUs As Integer
        Dim NetBIOSName As String
        NetBIOSName = ""
        If GetLicenseDetails(NetBIOSName, CPUs, VersionCode, ProductCode) Then
            If InStr(1, GetNodeName, NetBIOSName, vbTextCompare) = 1 Then
                If VersionCode = 1 Then
                    If ProductCode = 200 Or ProductCode = 300 Then
                        POPCIsLicensed = 1
                    Else
                        POPCIsLicensed = 0
                    End If
                Else
                    POPCIsLicensed = 2
                End If
            Else
                POPCIsLicensed = 0
            End If
        Else
            POPCIsLicensed = 0
        End If
    End Function
    ''' <summary>
    ''' Applies exactly the same rule and return codes as POPCIsLicensed.
    ''' </summary>
    Function SendOCXIsLicensed() As Integer
        Dim ProductCode As Integer
        Dim VersionCode As Integer
        Dim CPUs As Integer
        Dim NetBIOSName As String
        NetBIOSName = ""
        If GetLicenseDetails(NetBIOSName, CPUs, VersionCode, ProductCode) Then
            If InStr(1, GetNodeName, NetBIOSName, vbTextCompare) = 1 Then
                If VersionCode = 1 Then
                    If ProductCode = 200 Or ProductCode = 300 Then
                        SendOCXIsLicensed = 1
                    Else
                        SendOCXIsLicensed = 0
                    End If
                Else
                    SendOCXIsLicensed = 2
                End If
            Else
                SendOCXIsLicensed = 0
            End If
        Else
            SendOCXIsLicensed = 0
        End If
    End Function
    Function SetLicenseKey(ByVal KeyValue As String) As Boolean
        ' &H80000002 is the Windows HKEY_LOCAL_MACHINE handle, the same hive the registry reads
        ' below pass explicitly.
        SetLicenseKey = UpdateKey(&H80000002, "SOFTWARE\CylaTia\CylaTia\Registration", "License Key", KeyValue, 1, 0)
    End Function

    Function SetLicenseMode(ByVal KeyValue As Integer) As Boolean
        ' Writes the same License Mode value that GetLicenseMode reads, stored as text converted
        ' from the integer.
        SetLicenseMode = UpdateKey(&H80000002, "SOFTWARE\CylaTia\CylaTia\Registration", "License Mode", CStr(KeyValue), 4, 0)
    End Function
    ''' <summary>
    ''' Returns 1 for a matching node with mode 1 and product 100, 2 for a matching node with
    ''' another mode, and 0 otherwise.
    ''' </summary>
    Function HasDistributorLicense() As Integer
        Dim ProductCode As Integer
        Dim CPUs As Integer
        Dim LicenseMode As Integer
        Dim NetBIOSName As String
        NetBIOSName = ""
        If GetLicenseDetails(NetBIOSName, CPUs, LicenseMode, ProductCode) Then
            If InStr(1, GetNodeName, NetBIOSName, vbTextCompare) = 1 Then
                ' The mode field arrives through the version slot of GetLicenseDetails; 1 equals
                ' gcME_LICENSE_PERPETUAL.
                If LicenseMode = 1 Then
                    If ProductCode = 100 Then  ' 100 = distributor
                        HasDistributorLicense = 1
                    Else
                        HasDistributorLicense = 0
                    End If
                Else
                    HasDistributorLicense = 2
                End If
            Else
                HasDistributorLicense = 0
            End If
        Else
            HasDistributorLicense = 0
        End If
    End Function

    Function GetInstalledProductCode() As Integer
        GetInstalledProductCode = GetRegistryLong("SOFTWARE\CylaTia\CylaTia\Registration", "Product Code", 0, "", &H80000002, 0)
    End Function
    ''' <summary>
    ''' Reads the separate registry value written by SetLicenseMode, not the mode field inside the
    ''' decrypted key.
    ''' </summary>
    Function GetLicenseMode() As Integer
        GetLicenseMode = GetRegistryLong("SOFTWARE\CylaTia\CylaTia\Registration", "License Mode", 0, "", &H80000002, 0)
    End Function
    Function GetInstalledProductVersion() As Integer
        GetInstalledProductVersion = GetRegistryLong("SOFTWARE\CylaTia\CylaTia\Registration", "Product Version", 0, "", &H80000002, 0)
    End Function
    ''' <summary>
    ''' Returns 1 when the key's node name matches and its product code differs from the installed
    ''' one, 2 when they are equal, and 0 when the node differs or there is no readable key.
    ''' </summary>
    Function CanUpgrade() As Integer
        Dim VersionCode As Integer
        Dim CPUs As Integer
        Dim LicenseMode As Integer
        Dim NetBIOSName As String
        NetBIOSName = ""
        ' The last argument receives the key's product code field despite the variable's name, and
        ' it is compared with the installed product code below.
        If GetLicenseDetails(NetBIOSName, CPUs, LicenseMode, VersionCode) Then
            ' Unlike the InStr prefix test elsewhere, the whole name must equal the node's first
            ' eight characters. For example, MAILHOST matches node MAILHOST01, but MAIL does not.
            If UCase(NetBIOSName) = UCase(Left(GetNodeName, 8)) Then
                If GetInstalledProductCode <> VersionCode Then
                    CanUpgrade = 1
                Else
                    CanUpgrade = 2
                End If
            Else
                CanUpgrade = 0
            End If
        Else
            CanUpgrade = 0
        End If
    End Function
    Function IsEnterpriseInstalled(ByRef sHost As String) As Boolean
        Dim sEnterpriseKeyValue As String

        ' Windows registry key names ignore case, so this lowercase path reaches the same key as
        ' the mixed-case paths above. A non-empty value counts as installed.
        sEnterpriseKeyValue = GetRegistryString("SOFTWARE\cylatia\cylatia", "Enterprise Version", sHost, "")
        If Len(sEnterpriseKeyValue) = 0 Then
            IsEnterpriseInstalled = False
        Else
            IsEnterpriseInstalled = True
        End If
    End Function
    Function IsProfessionalInstalled(ByRef sHost As String) As Boolean
        Dim sProductKeyValue As String

        sProductKeyValue = GetRegistryString("SOFTWARE\cylatia\cylatia", "Professional Version", sHost, "")
        If Len(sProductKeyValue) = 0 Then
            IsProfessionalInstalled = False
        Else
            IsProfessionalInstalled = True
        End If
    End Function
    Function IsPremiumInstalled(ByRef sHost As String) As Boolean
        Dim sProductKeyValue As String

        ' Only the exact text Enterprise Premium counts; any other product name, or none, returns
        ' False.
        sProductKeyValue = GetRegistryString("SOFTWARE\cylatia\cylatia\Registration", "Product Name", sHost, "")
        If sProductKeyValue = "Enterprise Premium" Then
            IsPremiumInstalled = True
        Else
            IsPremiumInstalled = False
        End If
    End Function
    ''' <summary>
    ''' Reports client tools only when a Client Version value exists and neither Professional nor
    ''' Enterprise is present on the same host.
    ''' </summary>
    Function IsClientToolsInstalled(ByRef sHost As String) As Boolean
        Dim sProductKeyValue As String

        sProductKeyValue = GetRegistryString("SOFTWARE\cylatia\cylatia", "Client Version", sHost, "")
        If Len(sProductKeyValue) = 0 Then
            IsClientToolsInstalled = False
        ElseIf IsProfessionalInstalled(sHost) Or IsEnterpriseInstalled(sHost) Then
            IsClientToolsInstalled = False
        Else
            IsClientToolsInstalled = True
        End If
    End Function
End Module
