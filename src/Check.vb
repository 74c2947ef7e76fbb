' Gathers facts about the local Windows machine and its setup from the registry, WMI queries, an
' INI file and the file system. Most routines write their result into shared gv-prefixed globals
' instead of returning it, log entry and exit through WriteLog, and turn any exception into a
' fixed fallback value. Several checks read globals that other checks fill, so the call order
' matters. Check_Bits must run before Check_CFServerRoot and Check_WordInstall, and
' Check_CFServerRoot before Check_TrustedSites, GetLocalFolderFromShare, Check_Defender and
' Check_WordTrustCenter. Check_Energyplan must run before Check_Energysafer, and Check_WordInstall
' before Check_WordTrustCenter.
Imports System.IO
Imports Microsoft.Win32
Imports System.Text
Imports System.Management
Imports DordeTro.MainForm
Imports DordeTro.GlobalVariables

Module Check

    ''' <summary>
    ''' Uses the ANSI entry point of GetPrivateProfileString, so the caller's StringBuilder receives
    ''' the value as single-byte text that interop converts back to a .NET string.
    ''' </summary>
    Private Declare Ansi Function INI_GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    '============================================================================================================
    Function INIRead(ByRef strBereich As String, ByRef strKey As String, ByRef strIniDatei As String) As String

        ' With On Error Resume Next, a failed call does not raise: INIRead then returns whatever
        ' the buffer holds, which may be an empty string.
        On Error Resume Next
        Dim strPuffer As New StringBuilder(200)
        Dim lLaenge As Integer

        ' A missing section or key makes the API copy the default "?" into the buffer, so callers
        ' see "?" rather than an empty string. The returned length is ignored, and the
        ' 200-character buffer limits the value to 199 characters plus the terminator.
        lLaenge = INI_GetPrivateProfileString(strBereich, strKey, "?", strPuffer, 200, strIniDatei)
        INIRead = strPuffer.ToString

    End Function

    '============================================================================================================
    Function getOs(Computer As String) As String

        WriteLog("getOS: ->")
        Dim Os As String

        ' Queries the local root\CIMV2 namespace, and the Computer argument plays no part in the
        ' query. Os keeps the Caption of the last instance returned and stays Nothing if the query
        ' returns no instance.
        Dim objWMIService = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_OperatingSystem")
        For Each obj As ManagementObject In objWMIService.Get()
            Os = obj("Caption")
            WriteLog("getOS: Caption = " & obj("Caption"))
        Next
        WriteLog("getOS: <-")
        Return Os

    End Function

    '============================================================================================================
    Sub Check_Bits()

        WriteLog("Check_Bits: ->")
        ' Dir on a folder path with a trailing backslash returns the name of the first entry
        ' inside it. An empty result, because the SysWOW64 folder is missing or empty, is read as
        ' a 32-bit system. Check_CFServerRoot, Check_WordInstall and Check_Defender branch on the
        ' gvBits string "32" or "64".
        If Dir(Environ("windir") + "\Syswow64\") = "" Then
            gvBits = "32"
        Else
            gvBits = "64"
        End If
        WriteLog("Check_Bits: Bits = " & gvBits)
        WriteLog("Check_Bits: <-")

    End Sub

    '============================================================================================================
    Function IPv6Possible() As Boolean

        WriteLog("IPv6Possible: ->")
        Try
            Dim lRegkey As RegistryKey

            Dim result As String
            ' If the Tcpip6 key is missing, OpenSubKey returns Nothing, and the GetValue call
            ' throws into the Catch, which returns False. True therefore requires both the key and
            ' its Start value to exist; the value itself is not examined.
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Tcpip6", False)
            result = lRegkey.GetValue("Start", "###").ToString
            WriteLog("IPv6Possible: Start = " & result)
            If result <> "###" Then
                WriteLog("IPv6Possible: Return True")
                WriteLog("IPv6Possible: <-")
                Return True
            End If
            WriteLog("IPv6Possible: Return False")
            WriteLog("IPv6Possible: <-")
            Return False

        Catch ex As Exception
            WriteLog("IPv6Possible: " & ex.Message, True, "Error")
            WriteLog("IPv6Possible: Return False")
            WriteLog("IPv6Possible: <-")
            Return False
        End Try

    End Function

    '============================================================================================================
    Sub Check_IPv6()

        WriteLog("Check_IPv6: ->")
        Dim lIPv6Possible As Boolean

        ' gvIPv6 ends up as the DisabledComponents value as text, as "###" when that value is
        ' missing, or as -1 when IPv6Possible returned False, so readers must tell these three
        ' cases apart.
        lIPv6Possible = IPv6Possible()
        WriteLog("Check_IPv6: IPv6Possible = " & lIPv6Possible.ToString)

        If lIPv6Possible Then
            Dim lRegkey As RegistryKey
            ' Unlike IPv6Possible, this lookup has no Try, so a missing Parameters key raises to
            ' the caller.
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Tcpip6\Parameters", False)
            gvIPv6 = lRegkey.GetValue("DisabledComponents", "###").ToString
        Else
            gvIPv6 = -1
        End If

        WriteLog("Check_IPv6: DisabledComponents = " & gvIPv6)

        WriteLog("Check_IPv6: <-")

    End Sub
    '============================================================================================================
    Function Check_Virtual()

        WriteLog("Check_Virtual: ->")
        Try
            ' Each Win32_ComputerSystem instance overwrites gvIsPcVirtual, so the last instance
            ' decides. The function's own return value is only set to False on the exception path.
            Dim objWMIService As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_ComputerSystem")
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("Check_Virtual: Model = " & obj("Model"))
                ' The match is case-insensitive and anywhere in the text, so a Model of "VMware
                ' Virtual Platform" or "Virtual Machine" gives True, and one with no "virtual" in
                ' it gives False.
                If InStr(obj("Model"), "Virtual", CompareMethod.Text) = 0 Then
                    WriteLog("Check_Virtual: gvIsPcVirtual = False")
                    WriteLog("Check_Virtual: <-")
                    gvIsPcVirtual = False
                Else
                    WriteLog("Check_Virtual: gvIsPcVirtual = True")
                    WriteLog("Check_Virtual: <-")
                    gvIsPcVirtual = True
                End If

            Next

        Catch ex As Exception
            WriteLog("Check_Virtual: " & ex.Message, True, "Error")
            WriteLog("Check_Virtual: gvIsPcVirtual = False")
            WriteLog("Check_Virtual: <-")
            Return False
        End Try

    End Function

    '============================================================================================================
    Function DomPruef() As Boolean

        WriteLog("DomPruef: ->")
        Try
            ' Returns the PartofDomain flag of the first Win32_ComputerSystem instance. Any WMI
            ' failure is reported as False, so "not in a domain" and "could not be checked" look
            ' the same to callers.
            Dim objWMIService As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_ComputerSystem")
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("DomPruef: PartofDomain = " & obj("PartofDomain"))
                If obj("PartofDomain") = False Then
                    WriteLog("DomPruef: Return False")
                    WriteLog("DomPruef: <-")
                    Return False
                Else
                    WriteLog("DomPruef: Return True")
                    WriteLog("DomPruef: <-")
                    Return True
                End If
            Next

        Catch ex As Exception
            WriteLog("DomPruef: " & ex.Message, True, "Error")
            WriteLog("DomPruef: Return False")
            WriteLog("DomPruef: <-")
            Return False
        End Try


    End Function

    '============================================================================================================
    Function DomName() As String

        WriteLog("DomName: ->")
        Try
            Dim objWMIService As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_ComputerSystem")
            ' Returns the Domain of the first instance. On an exception the function ends without
            ' a Return, so the caller gets Nothing even though the log line says an empty string.
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("DomName: Return " & obj("Domain"))
                WriteLog("DomName: <-")
                Return obj("Domain")
            Next

        Catch ex As Exception
            WriteLog("DomName: " & ex.Message, True, "Error")
            WriteLog("DomName: Return ''")
            WriteLog("DomName: <-")
        End Try

    End Function

    '============================================================================================================
    Function Check_PageFile() As Boolean

        WriteLog("Check_PageFile: ->")
        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            ' Only the presence of ExistingPageFiles counts: any value, even an empty one, gives
            ' True. A missing value gives False, and a missing key throws into the Catch, which
            ' also gives False.
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", False)
            result = lRegkey.GetValue("ExistingPageFiles", "###").ToString
            WriteLog("Check_PageFile: ExistingPageFiles = " & result)
            If result <> "###" Then
                WriteLog("Check_PageFile: Return True")
                WriteLog("Check_PageFile: <-")
                Return True
            End If
            WriteLog("Check_PageFile: Return False")
            WriteLog("Check_PageFile: <-")
            Return False

        Catch ex As Exception
            WriteLog("Check_PageFile: " & ex.Message, True, "Error")
            WriteLog("Check_PageFile: Return ''")
            WriteLog("Check_PageFile: <-")
            Return False
        End Try

    End Function

    '============================================================================================================
    Function CheckPageFileSize() As String

        WriteLog("CheckPageFileSize: ->")

        Try
            Dim lRegkey As RegistryKey
            Dim lPagingFiles As String
            Dim lValueKind As RegistryValueKind
            Dim lSplitSingleString() As String
            Dim i As Integer

            ' PagingFiles holds text of the form "path initial maximum". CheckPageFileSize
            ' classifies the first such entry and records in gvPageFileIsMultistring whether the
            ' value was a plain string or a multi-string.
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", False)


            lValueKind = lRegkey.GetValueKind("PagingFiles")
            WriteLog("CheckPageFileSize: PagingFiles ValueKind = " & lValueKind.ToString)
            ' Comparing the enum name to "String" separates REG_SZ from the other kinds. Every
            ' other kind goes to the branch that expects a String array.
            If lValueKind.ToString = "String" Then
                lPagingFiles = lRegkey.GetValue("PagingFiles", "###").ToString
                lSplitSingleString = Split(lPagingFiles, " ", -1, CompareMethod.Text)
                WriteLog("CheckPageFileSize: MultiString = False")
                gvPageFileIsMultistring = False
            Else
                Dim lStringvalues() As String
                ' My.Computer.Registry.GetValue returns a String() for a multi-string value, and
                ' TryCast gives Nothing for anything else. Only the first entry is used, so any
                ' further paging files are ignored.
                lStringvalues = TryCast(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "PagingFiles", "###"), String())
                lPagingFiles = lStringvalues(0)
                lSplitSingleString = Split(lPagingFiles, " ", -1, CompareMethod.Text)

                WriteLog("CheckPageFileSize: MultiString = True")
                WriteLog("CheckPageFileSize: lSplitMultistring Length = " & lSplitSingleString.Length.ToString)
                For i = 0 To lSplitSingleString.Length - 1
                    WriteLog("CheckPageFileSize: MultiString(" & i & ") = " & lSplitSingleString(i))
                Next
                gvPageFileIsMultistring = True
            End If


            ' A path starting with "?" yields "automatisch" before the sizes are read. For
            ' example, "?:\pagefile.sys" returns here even though it has no size fields.
            If Mid(lSplitSingleString(0), 1, 1) = "?" Then
                WriteLog("CheckPageFileSize: Return 'automatisch'")
                WriteLog("CheckPageFileSize: <-")
                Return "automatisch"
            End If

            ' The string parts are compared with the number 0 by late-bound conversion. For
            ' example, "C:\pagefile.sys 0 0" gives "systemverwaltet". Fewer than three parts, or a
            ' non-numeric size, throws into the Catch, which returns "-1".
            If lSplitSingleString(1) = 0 And lSplitSingleString(2) = 0 Then
                WriteLog("CheckPageFileSize: Return 'systemverwaltet'")
                WriteLog("CheckPageFileSize: <-")
                Return "systemverwaltet"
            Else
                ' The two sizes are compared as strings here. For example, "C:\pagefile.sys 8192
                ' 8192" gives "ok", "C:\pagefile.sys 4096 4096" gives "klein", and
                ' "C:\pagefile.sys 4096 8192" gives "Größe".
                If lSplitSingleString(1) = lSplitSingleString(2) Then
                    If Convert.ToInt32(lSplitSingleString(1)) >= 8192 Then
                        WriteLog("CheckPageFileSize: Return 'ok'")
                        WriteLog("CheckPageFileSize: <-")
                        Return "ok"
                    Else
                        WriteLog("CheckPageFileSize: Return 'klein'")
                        WriteLog("CheckPageFileSize: <-")
                        Return "klein"
                    End If
                Else
                    WriteLog("CheckPageFileSize: Return 'Größe'")
                    WriteLog("CheckPageFileSize: <-")
                    Return "Größe"
                End If
            End If

        Catch ex As Exception
            ' Callers get one of six strings: "automatisch", "systemverwaltet", "ok", "klein",
            ' "Größe", or "-1" for any failure.
            WriteLog("CheckPageFileSize: " & ex.Message, True, "Error")
            WriteLog("CheckPageFileSize: Return '-1'")
            WriteLog("CheckPageFileSize: <-")
            Return "-1"
        End Try

    End Function

    '============================================================================================================
    Sub Check_Hiberfil()

        WriteLog("Check_Hiberfil: ->")

        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Power", False)
            result = lRegkey.GetValue("HibernateEnabled", "###").ToString
            WriteLog("Check_Hiberfil: HibernateEnabled = " & result)
            ' Only "1" or "0" change gvHiberfil. A missing value ("###") or any other text leaves
            ' the previous value of the global unchanged.
            If result = "1" Then
                gvHiberfil = True
            ElseIf result = "0" Then
                gvHiberfil = False
            End If
            WriteLog("Check_Hiberfil: gvHiberfil = " & gvHiberfil.ToString)
            WriteLog("Check_Hiberfil: <-")

        Catch ex As Exception
            ' A missing Power key or any read failure is treated as hibernation being enabled.
            gvHiberfil = True
            WriteLog("Check_Hiberfil: gvHiberfil = " & gvHiberfil.ToString)
            WriteLog("Check_Hiberfil: <-")
        End Try

    End Sub

    '============================================================================================================
    Sub Check_Energyplan()

        WriteLog("Check_Energyplan: ->")
        Try
            Dim objWMIService As ManagementObjectSearcher

            ' Plans are matched by their display name, so the search succeeds only where the plan
            ' carries exactly the name "Höchstleistung". Every plan enumerated before the match
            ' resets gvEneryHighPowerExists to False, and the match sets it and leaves the loop.
            objWMIService = New ManagementObjectSearcher("root\CIMV2\power", "SELECT * FROM Win32_PowerPlan")
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("Check_Energyplan: ElementName Win32_PowerPlan = " & obj("ElementName"))
                If obj("ElementName") = "Höchstleistung" Then
                    gvEneryHighPowerExists = True
                    ' Removing the "Microsoft:PowerPlan\" prefix leaves only the plan identifier.
                    ' This is the form that the DataIndex InstanceIDs below are built from and
                    ' that is compared with gvActiveEnergyplanID.
                    gvEnergyHighPowerPlanID = Replace(obj("InstanceID"), "Microsoft:PowerPlan\", "", 1, -1, CompareMethod.Text)
                    WriteLog("Check_Energyplan: gvEneryHighPowerExists = True")
                    WriteLog("Check_Energyplan: gvEnergyHighPowerPlanID = " & gvEnergyHighPowerPlanID)
                    Exit For
                Else
                    WriteLog("Check_Energyplan: gvEneryHighPowerExists = False")
                    gvEneryHighPowerExists = False
                End If
            Next

            ' Runs the same query a second time to find the plan flagged IsActive. The Boolean is
            ' compared with "True" by late-bound conversion.
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("Check_Energyplan: IsActive = " & obj("IsActive"))
                If obj("IsActive") = "True" Then
                    gvActiveEnergyplanID = Replace(obj("InstanceID"), "Microsoft:PowerPlan\", "", 1, -1, CompareMethod.Text)
                    WriteLog("Check_Energyplan: gvActiveEnergyplanID = " & gvActiveEnergyplanID)
                    Exit For
                End If
            Next

            '##########################################################
            objWMIService = New ManagementObjectSearcher("root\CIMV2\power", "SELECT ElementName,InstanceID FROM Win32_PowerSettingSubgroup")
            ' Stores the identifier of the subgroup found by its display name, without its prefix,
            ' in gvInstanceIDProzessor. This routine does not use that value afterwards.
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("Check_Energyplan: ElementName FROM Win32_PowerSettingSubgroup = " & obj("ElementName"))
                If obj("ElementName") = "Prozessorenergieverwaltung" Then
                    gvInstanceIDProzessor = Replace(obj("InstanceID"), "Microsoft:PowerSettingSubgroup\", "", 1, -1, CompareMethod.Text)
                    WriteLog("Check_Energyplan: gvInstanceIDProzessor = " & gvInstanceIDProzessor)
                    Exit For
                End If
            Next

            '#############################################################################
            If gvEnergyHighPowerPlanID <> gvActiveEnergyplanID Then
                ' The setting lookup runs only when the active plan is not the one found by name.
                ' If no such plan was found, gvEnergyHighPowerPlanID keeps its earlier value and
                ' the lookup still runs whenever that value differs from the active plan.
                WriteLog("Check_Energyplan: gvEnergyHighPowerPlanID <> gvActiveEnergyplanID")
                objWMIService = New ManagementObjectSearcher("root\CIMV2\power", "SELECT ElementName,InstanceID FROM Win32_PowerSetting")
                For Each obj As ManagementObject In objWMIService.Get()
                    WriteLog("Check_Energyplan: ElementName FROM Win32_PowerSetting = " & obj("ElementName"))
                    If obj("ElementName") = "Minimaler Leistungszustand des Prozessors" Then
                        gvInstanceIDminimalProcPower = Replace(obj("InstanceID"), "Microsoft:PowerSetting\", "", 1, -1, CompareMethod.Text)
                        WriteLog("Check_Energyplan: gvInstanceIDminimalProcPower = " & gvInstanceIDminimalProcPower)
                        Exit For
                    End If
                Next

                '##########################################################
                objWMIService = New ManagementObjectSearcher("root\CIMV2\power", "SELECT InstanceID,SettingIndexValue FROM Win32_PowerSettingDataIndex")
                For Each obj As ManagementObject In objWMIService.Get()
                    WriteLog("Check_Energyplan: InstanceID FROM Win32_PowerSettingDataIndex = " & obj("InstanceID"))
                    ' The key is rebuilt from the two stripped identifiers. For example, with
                    ' active plan {A} and setting {B}, the match is
                    ' "Microsoft:PowerSettingDataIndex\{A}\AC\{B}", so gvMinimalPowerAC receives
                    ' the mains-power (AC) value only.
                    If obj("InstanceID") = "Microsoft:PowerSettingDataIndex\" & gvActiveEnergyplanID & "\AC\" & gvInstanceIDminimalProcPower Then
                        gvMinimalPowerAC = obj("SettingIndexValue")
                        WriteLog("Check_Energyplan: gvMinimalPowerAC = " & gvMinimalPowerAC)
                        Exit For
                    End If
                Next
            End If


            WriteLog("Check_Energyplan: <-")

        Catch ex As Exception
            ' Any WMI failure is only logged. Globals already set by the earlier loops keep their
            ' values, and the rest keep their previous values.
            WriteLog("Check_Energyplan: " & ex.Message, True, "Error")
            WriteLog("Check_Energyplan: <-")

        End Try

    End Sub

    '============================================================================================================
    Sub Check_Energysafer()

        WriteLog("Check_Energysafer: ->")
        Try
            Dim objWMIService As ManagementObjectSearcher

            objWMIService = New ManagementObjectSearcher("root\CIMV2\power", "SELECT ElementName,InstanceID FROM Win32_PowerSetting")
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("Check_Energysafer: ElementName FROM Win32_PowerSetting = " & obj("ElementName"))
                ' Like Check_Energyplan, this finds the setting by its exact display name and
                ' stores its identifier without the "Microsoft:PowerSetting\" prefix.
                If obj("ElementName") = "Deaktivierung nach" Then
                    gvInstanceIDRuhezustand = Replace(obj("InstanceID"), "Microsoft:PowerSetting\", "", 1, -1, CompareMethod.Text)
                    WriteLog("Check_Energysafer: gvInstanceIDRuhezustand = " & gvInstanceIDRuhezustand)
                    Exit For
                End If
            Next

            '##########################################################

            objWMIService = New ManagementObjectSearcher("root\CIMV2\power", "SELECT InstanceID,SettingIndexValue FROM Win32_PowerSettingDataIndex")
            For Each obj As ManagementObject In objWMIService.Get()
                WriteLog("Check_Energysafer: InstanceID FROM Win32_PowerSettingDataIndex = " & obj("InstanceID"))
                ' gvActiveEnergyplanID comes from Check_Energyplan, which must therefore run
                ' first. Without it, the built InstanceID matches nothing and gvRuhezustandNach
                ' stays unchanged.
                If obj("InstanceID") = "Microsoft:PowerSettingDataIndex\" & gvActiveEnergyplanID & "\AC\" & gvInstanceIDRuhezustand Then
                    gvRuhezustandNach = obj("SettingIndexValue")
                    WriteLog("Check_Energysafer: gvRuhezustandNach = " & gvRuhezustandNach)
                    Exit For
                End If
            Next

            WriteLog("Check_Energysafer: <-")

        Catch ex As Exception
            WriteLog("Check_Energysafer: " & ex.Message, True, "Error")
            WriteLog("Check_Energysafer: <-")
        End Try

    End Sub

    '============================================================================================================
    Sub Check_OfflineFiles()

        WriteLog("Check_OfflineFiles: ->")
        Try

            Dim lRegkey As RegistryKey
            Dim result As String

            ' Both Start values are read before either is judged. A missing CSC or CscService key
            ' makes GetValue throw, and the Catch then sets offline files to active.
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\services\CSC", False)
            result = lRegkey.GetValue("Start", "###").ToString
            WriteLog("Check_OfflineFiles: CSC\Start = " & result)
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\services\CscService", False)
            Dim resultCscService As String = lRegkey.GetValue("Start", "###").ToString
            WriteLog("Check_OfflineFiles: CscService\Start = " & resultCscService)

            ' Offline files count as inactive only when both services have Start "4". Any other
            ' combination, including a missing value ("###") in either, counts as active.
            If result = "4" And resultCscService = "4" Then
                gvOfflineFilesActive = False
                WriteLog("Check_OfflineFiles: gvOfflineFilesActive = False")
            Else
                WriteLog("Check_OfflineFiles: gvOfflineFilesActive = True")
                gvOfflineFilesActive = True
            End If
            WriteLog("Check_OfflineFiles: <-")

        Catch ex As Exception
            WriteLog("Check_OfflineFiles: " & ex.Message, True, "Error")
            WriteLog("Check_OfflineFiles: gvOfflineFilesActive = True")
            WriteLog("Check_OfflineFiles: <-")
            gvOfflineFilesActive = True
        End Try

    End Sub

    '============================================================================================================
    Sub Check_CFServerRoot()
        WriteLog("Check_CFServerRoot: ->")
        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            ' On 64-bit systems the value is read from the WOW6432Node view, where 32-bit
            ' programs' HKLM\SOFTWARE entries are stored, so both branches reach the same logical
            ' key.
            If gvBits = "32" Then
                lRegkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\QuaroZo\SharedVar", False)
            Else
                lRegkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\QuaroZo\SharedVar", False)
            End If

            result = lRegkey.GetValue("CFServerRoot", "###").ToString
            WriteLog("Check_CFServerRoot: CFServerRoot = " & result)

            If result <> "###" Then
                ' A colon means a local drive path rather than a UNC path, so this machine's own
                ' name becomes the server and the share name is fixed to "Forum".
                If InStr(result, ":", CompareMethod.Text) > 0 Then
                    gvServer = Environ("Computername")
                    gvShare = "Forum"
                Else
                    Dim lPathParts() As String
                    ' Splitting a UNC path on "\" yields two empty parts first. For example,
                    ' "\\srv\daten" gives {"", "", "srv", "daten"} (length 4), so the server is
                    ' "srv" and the share "daten".
                    lPathParts = Split(result, "\", -1, CompareMethod.Text)
                    If lPathParts.Length = 4 Then
                        gvServer = lPathParts(2)
                        gvShare = lPathParts(3)
                    ElseIf lPathParts.Length > 4 Then
                        gvServer = lPathParts(2)
                        gvShare = lPathParts(lPathParts.Length - 1)
                    End If
                End If
            Else
                ' "???" marks an unknown server or share. Later checks still build registry names
                ' and UNC paths from it and then simply find no match.
                gvServer = "???"
                gvShare = "???"
            End If

            WriteLog("Check_CFServerRoot: gvServer =" & gvServer & ", gvShare = " & gvShare)
            WriteLog("Check_CFServerRoot: <-")

        Catch ex As Exception
            gvServer = "???"
            gvShare = "???"
            WriteLog("Check_CFServerRoot: " & ex.Message, True, "Error")
            WriteLog("Check_CFServerRoot: gvServer =" & gvServer & ", gvShare = " & gvShare)
            WriteLog("Check_CFServerRoot: <-")
        End Try
    End Sub

    '============================================================================================================
    Sub Check_UnsecureApps()
        WriteLog("Check_UnsecureApps: ->")
        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            ' Reads the current user's zone 2 setting "1806". Its value decides
            ' gvUnsecureAppsAllowed.
            lRegkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", False)

            result = lRegkey.GetValue("1806", "###").ToString
            WriteLog("Check_UnsecureApps: 1806 = " & result)
            ' Only an explicit "0" means allowed. Any other value, a missing value ("###"), or a
            ' missing zone key (which throws into the Catch) all mean not allowed.
            If result <> "0" Then
                gvUnsecureAppsAllowed = False
            Else
                gvUnsecureAppsAllowed = True
            End If
            WriteLog("Check_UnsecureApps: gvUnsecureAppsAllowed = " & gvUnsecureAppsAllowed.ToString)
            WriteLog("Check_UnsecureApps: <-")

        Catch ex As Exception
            gvUnsecureAppsAllowed = False
            WriteLog("Check_UnsecureApps: gvUnsecureAppsAllowed = " & gvUnsecureAppsAllowed.ToString)
            WriteLog("Check_UnsecureApps: <-")
        End Try

    End Sub

    '============================================================================================================
    Sub Check_TrustedSites()
        WriteLog("Check_TrustedSites: ->")
        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            '56 zu finden fuer Win2025
            If InStr(1, gvOS, " 2025 ", CompareMethod.Text) > 0 Then
                ' The subkey name is gvServer, so Check_CFServerRoot must run first. A gvOS
                ' containing " 2025 " with surrounding spaces selects the EscDomains map instead
                ' of Domains.
                lRegkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\EscDomains\" & gvServer, False)
            Else
                lRegkey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\" & gvServer, False)
            End If


            ' A server with no zone-map entry gives False without reading any value.
            If IsNothing(lRegkey) Then
                gvTrustedSitesOK = False
                WriteLog("Check_TrustedSites: gvTrustedSitesOK = False")
                WriteLog("Check_TrustedSites: <-")
                Exit Sub
            End If

            result = lRegkey.GetValue("file", "###").ToString
            WriteLog("Check_TrustedSites: file = " & result)
            If result = "###" Then
                gvTrustedSitesOK = False
            Else
                ' The entry counts as trusted only when its "file" value is exactly "2". A missing
                ' value and any other number both give False.
                If result = "2" Then
                    gvTrustedSitesOK = True
                Else
                    gvTrustedSitesOK = False
                End If

            End If
            WriteLog("Check_TrustedSites: gvTrustedSitesOK = " & gvTrustedSitesOK.ToString)
            WriteLog("Check_TrustedSites: <-")

        Catch ex As Exception
            WriteLog("Check_TrustedSites: " & ex.Message, True, "Error")
            WriteLog("Check_TrustedSites: gvTrustedSitesOK = False")
            WriteLog("Check_TrustedSites: <-")
            gvTrustedSitesOK = False
        End Try

    End Sub

    '============================================================================================================
    Sub Check_Printer()
        WriteLog("Check_Printer: ->")
        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            lRegkey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows", False)
            result = lRegkey.GetValue("LegacyDefaultPrinterMode", "###").ToString
            WriteLog("Check_Printer: LegacyDefaultPrinterMode = " & result)
            ' Only a LegacyDefaultPrinterMode of exactly "1" passes. A missing value or any other
            ' value fails.
            If result = "###" Then
                gvPrintersettingOK = False
            Else
                If result = "1" Then
                    gvPrintersettingOK = True
                Else
                    gvPrintersettingOK = False
                End If
            End If

            WriteLog("Check_Printer: gvPrintersettingOK = " & gvPrintersettingOK.ToString)
            WriteLog("Check_Printer: <-")

        Catch ex As Exception
            WriteLog("Check_Printer: " & ex.Message, True, "Error")
            WriteLog("Check_Printer: gvPrintersettingOK = False")
            WriteLog("Check_Printer: <-")
            gvPrintersettingOK = False
        End Try

    End Sub

    '============================================================================================================
    Sub Check_WindowsUpdates()
        WriteLog("Check_WindowsUpdates: ->")
        Try
            Dim lRegkey As RegistryKey
            Dim result As String

            ' Reads the Delivery Optimization settings stored in the HKEY_USERS profile with the
            ' SID shown, not the current user's. A missing key throws and gives False.
            lRegkey = Registry.Users.OpenSubKey("S-1-5-20\Software\Microsoft\Windows\CurrentVersion\DeliveryOptimization\Settings", False)
            result = lRegkey.GetValue("DownloadMode", "###").ToString
            WriteLog("Check_WindowsUpdates: DownloadMode = " & result)
            ' Unlike the other checks, a missing DownloadMode value counts as OK.
            If result = "###" Then
                gvWinUpdatesOK = True
            Else
                ' The string is compared with the number 0 by late-bound conversion. A non-numeric
                ' value would throw and end in the Catch with False.
                If result = 0 Then
                    gvWinUpdatesOK = True
                Else
                    gvWinUpdatesOK = False
                End If
            End If

            WriteLog("Check_WindowsUpdates: gvWinUpdatesOK = " & gvWinUpdatesOK)
            WriteLog("Check_WindowsUpdates: <-")

        Catch ex As Exception
            WriteLog("Check_WindowsUpdates: " & ex.Message, True, "Error")
            WriteLog("Check_WindowsUpdates: gvWinUpdatesOK = False")
            WriteLog("Check_WindowsUpdates: <-")
            gvWinUpdatesOK = False
        End Try

    End Sub

    '============================================================================================================

    Sub Check_Defender()

        WriteLog("Check_Defender: ->")

        Dim lRegkey As RegistryKey
        Dim result As String
        Dim lErrorCount As Integer = 0


        Try

            'Netzlaufwerk ermitteln
            If File.Exists("C:\Users\Public\QuaroZo\Express\cfex.ini") Then
                ' The first three characters of the datendir entry are kept as a drive root. For
                ' example, "N:\Daten\CF" becomes "N:\". A missing key yields INIRead's default
                ' "?", which is then checked as an exclusion like any other path.
                gvNetdriveletter = INIRead("CFEX", "datendir", "C:\Users\Public\QuaroZo\Express\cfex.ini")
                gvNetdriveletter = Mid(gvNetdriveletter, 1, 3)
                WriteLog("Check_Defender: gvNetdriveletter = " & gvNetdriveletter)

            End If

            ' A missing Defender key gives "nicht installiert" and skips the exclusion checks.
            lRegkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows Defender", False)
            If IsNothing(lRegkey) Then
                gvDefender = "nicht installiert"
                WriteLog("Check_Defender: gvDefender = " & gvDefender)
                WriteLog("Check_Defender: <-")
                Exit Sub
            End If

            ' The result is one of "nicht installiert", "deaktiviert", "ok", "Anzahl fehlender
            ' Ausnahmen: n", or "nicht ermittelbar" after an exception.
            result = lRegkey.GetValue("DisableAntiVirus", "###").ToString
            WriteLog("Check_Defender: DisableAntiVirus = " & result)
            If result = "1" Then
                gvDefender = "deaktiviert"
                WriteLog("Check_Defender: gvDefender = " & gvDefender)
            Else
                ' A present key without DisableAntiVirus is also reported as not installed, and
                ' the exclusion checks are skipped.
                If result = "###" Then
                    gvDefender = "nicht installiert"
                    WriteLog("Check_Defender: gvDefender = " & gvDefender & "(###)")
                    WriteLog("Check_Defender: <-")
                    Exit Sub
                End If

                ' Each required path without an exclusion adds one to lErrorCount. The two fixed
                ' paths and the server share are always checked, and the drive root is checked
                ' whenever gvNetdriveletter is non-empty.
                If Check_DefenderExclusions("C:\Program Files (x86)\QuaroZo") = False Then lErrorCount += 1

                If Check_DefenderExclusions("C:\Users\Public\QuaroZo") = False Then lErrorCount += 1

                ' The share path is built from gvServer and gvShare, so a failed
                ' Check_CFServerRoot produces "\\???\???", which normally finds no exclusion and
                ' counts as missing.
                If Check_DefenderExclusions("\\" & gvServer & "\" & gvShare) = False Then lErrorCount += 1

                If gvNetdriveletter <> "" Then
                    If Check_DefenderExclusions(gvNetdriveletter) = False Then lErrorCount += 1
                End If

                ' Server-only folders are checked only when they exist on disk, except
                ' gvLocalPath, which GetLocalFolderFromShare must have filled beforehand. The
                ' 64-bit Program Files folder is considered only when gvBits is "64".
                If gvIsCFServer Then
                    If IO.Directory.Exists("C:\Program Files (x86)\PostgreSQL") Then
                        If Check_DefenderExclusions("C:\Program Files (x86)\PostgreSQL") = False Then lErrorCount += 1
                    End If

                    If gvBits = "64" Then
                        If IO.Directory.Exists("C:\Program Files\PostgreSQL") Then
                            If Check_DefenderExclusions("C:\Program Files\PostgreSQL") = False Then lErrorCount += 1
                        End If
                    End If
                    If Check_DefenderExclusions(gvLocalPath) = False Then lErrorCount += 1

                    If IO.Directory.Exists("C:\Program Files\ehex") Then
                        If Check_DefenderExclusions("C:\Program Files\ehex") = False Then lErrorCount += 1
                    End If

                    If IO.Directory.Exists("C:\ProgramData\ehex") Then
                        If Check_DefenderExclusions("C:\ProgramData\ehex") = False Then lErrorCount += 1
                    End If

                End If

                ' For example, a missing share exclusion and a missing drive-root exclusion give
                ' "Anzahl fehlender Ausnahmen: 2".
                If lErrorCount = 0 Then
                    gvDefender = "ok"
                Else
                    gvDefender = "Anzahl fehlender Ausnahmen: " & lErrorCount
                End If

                WriteLog("Check_Defender: gvDefender = " & gvDefender)
                WriteLog("Check_Defender: <-")
            End If

        Catch ex As Exception
            gvDefender = "nicht ermittelbar"
            WriteLog("Check_Defender: " & ex.Message, True, "Error")
            WriteLog("Check_Defender: gvDefender = " & gvDefender)
            WriteLog("Check_Defender: <-")
        End Try

    End Sub

    '============================================================================================================
    Function Check_DefenderExclusions(pPath As String) As Boolean

        WriteLog("Check_DefenderExclusions: ->")

        Try
            Dim lRegkey As RegistryKey
            Dim result As String
            ' Defender lists each excluded path as a value name under this key, so the check only
            ' asks whether a value named exactly pPath exists. Its data is not read.
            lRegkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows Defender\Exclusions\Paths", False)
            If IsNothing(lRegkey) Then
                WriteLog("Check_DefenderExclusions: lRegkey is Nothing")
                WriteLog("Check_DefenderExclusions: Return False")
                WriteLog("Check_DefenderExclusions: <-")
                Return False
            End If
            result = lRegkey.GetValue(pPath, "###").ToString
            WriteLog("Check_DefenderExclusions: lRegkey = " & result)
            ' The match is by exact text. "C:\Data" and "C:\Data\" are different value names, so a
            ' trailing backslash decides whether an exclusion is found.
            If result <> "###" Then
                WriteLog("Check_DefenderExclusions: Return True")
                WriteLog("Check_DefenderExclusions: <-")
                Return True
            End If
            WriteLog("Check_DefenderExclusions: Return False")
            WriteLog("Check_DefenderExclusions: <-")
            Return False

        Catch ex As Exception
            WriteLog("Check_DefenderExclusions: " & ex.Message, True, "Error")
            WriteLog("Check_DefenderExclusions: Return False")
            WriteLog("Check_DefenderExclusions: <-")
            Return False
        End Try

    End Function

    '============================================================================================================
    Sub Check_DomainCtrl()
        WriteLog("Check_DomainCtrl: ->")

        Try
            Dim lRegkey As RegistryKey

            ' A missing NTDS service key means the machine is not a domain controller.
            lRegkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\NTDS", False)
            If IsNothing(lRegkey) Then
                gvIsDomainCtrl = False
                WriteLog("Check_DomainCtrl: lRegkey is Nothing")
                WriteLog("Check_DomainCtrl: gvIsDomainCtrl = False")
            Else
                Dim result As String
                result = lRegkey.GetValue("Start", "###").ToString
                WriteLog("Check_DomainCtrl: Start = " & result)
                ' Start "4" or a missing Start value give False. Any other present value gives
                ' True.
                If result = "4" Then
                    gvIsDomainCtrl = False
                ElseIf result = "###" Then
                    gvIsDomainCtrl = False
                Else
                    gvIsDomainCtrl = True
                End If
                WriteLog("Check_DomainCtrl: gvIsDomainCtrl = " & gvIsDomainCtrl)
                WriteLog("Check_DomainCtrl: <-")
            End If

        Catch ex As Exception
            gvIsDomainCtrl = False
            WriteLog("Check_DomainCtrl: gvIsDomainCtrl = " & gvIsDomainCtrl)
            WriteLog("Check_DomainCtrl: <-")
        End Try

    End Sub

    '============================================================================================================
    Sub GetLocalFolderFromShare()
        WriteLog("GetLocalFolderFromShare: ->")
        Try
            Dim lObjWMIService As ManagementObjectSearcher
            ' The share name goes into a WQL string literal, so backslashes are doubled and single
            ' quotes escaped. For example, the share O'Brien becomes 'O\'Brien'.
            lObjWMIService = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_Share Where Name = '" & Replace(Replace(gvShare, "\", "\\"), "'", "\'") & "'")
            For Each obj As ManagementObject In lObjWMIService.Get()
                WriteLog("GetLocalFolderFromShare: Path = " & obj("Path"))
                ' The last matching share wins. If none matches or the query fails, gvLocalPath
                ' keeps its earlier value, which Check_Defender then checks as an exclusion.
                gvLocalPath = obj("Path")
            Next
            WriteLog("Check_DomainCtrl: <-")

        Catch ex As Exception
            WriteLog("Check_DomainCtrl: " & ex.Message, True, "Error")
            WriteLog("Check_DomainCtrl: <-")
        End Try
    End Sub
    '============================================================================================================
    Sub Check_WordInstall()
        WriteLog("Check_WordInstall: ->")
        Dim lRegkey As RegistryKey
        Dim result As String
        Try
            ' Reads the default value of LocalServer32 for the given CLSID. The 64-bit branch
            ' reads the WOW6432Node copy that 32-bit registrations use, and a missing key throws
            ' into the Catch.
            If gvBits = "32" Then
                lRegkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{00020906-0000-0000-C000-000000000046}\LocalServer32", False)
                result = lRegkey.GetValue("", "").ToString
                WriteLog("Check_WordInstall: Path = " & result)
            Else
                lRegkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\Classes\CLSID\{00020906-0000-0000-C000-000000000046}\LocalServer32", False)
                result = lRegkey.GetValue("", "").ToString
                WriteLog("Check_WordInstall: Path = " & result)
            End If
            ' The LocalServer32 default value is the server's command line. Quotes are removed and
            ' switches after the .exe, such as /Automation, are cut off to get a file path.
            gvPathToWinword = Replace(result, Chr(34), "", 1, -1, CompareMethod.Text)
            ' InStr returns the 1-based start of ".exe", and adding 3 points at its last
            ' character. For example, "C:\P\WINWORD.EXE /Automation" finds ".exe" at 11, keeps 14
            ' characters and yields "C:\P\WINWORD.EXE". When ".exe" is not found, lExeEnd is 3, so
            ' the text is kept unchanged.
            Dim lExeEnd As Integer = InStr(1, gvPathToWinword, ".exe", CompareMethod.Text) + 3
            If lExeEnd > 3 Then gvPathToWinword = Mid(gvPathToWinword, 1, lExeEnd)
            WriteLog("Check_WordInstall: gvPathToWinword = " & gvPathToWinword)
            If File.Exists(gvPathToWinword) Then
                WriteLog("Check_WordInstall: Word exists")
                Dim infoReader As FileVersionInfo
                infoReader = FileVersionInfo.GetVersionInfo(gvPathToWinword)
                Dim lSplit() As String
                ' Only the major version is kept. For example, FileVersion "16.0.5000.1000" gives
                ' gvWordVersion "16", which Check_WordTrustCenter turns into the Office key
                ' "16.0".
                lSplit = Split(infoReader.FileVersion, ".", -1, CompareMethod.Text)
                WriteLog("Check_WordInstall: WordFileInfo = " & infoReader.FileVersion)
                gvWordVersion = lSplit(0)
                WriteLog("Check_WordInstall: Word Version = " & gvWordVersion)
            Else
                gvPathToWinword = ""
                WriteLog("Check_WordInstall: Word not exists")

            End If
            WriteLog("Check_WordInstall: <-")

        Catch ex As Exception
            ' Any failure clears the path, so an empty gvPathToWinword means no usable
            ' installation was found.
            gvPathToWinword = ""
            WriteLog("Check_WordInstall: Word not exists (" & ex.Message & ")")
            WriteLog("Check_WordInstall: <-")
        End Try

    End Sub

    '============================================================================================================
    Sub Check_WordTrustCenter()

        WriteLog("Check_WordTrustCenter: ->")

        Dim lSubKey As RegistryKey
        Try
            ' gvWordVersion from Check_WordInstall selects the Office version key. When the
            ' Trusted Locations key is missing, the GetValue call throws and gvWordExceptionOK is
            ' set to False before leaving. An absent AllowNetworkLocations value is stored as
            ' "???".
            lSubKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations", False)
            gvWordNetworkFolder = lSubKey.GetValue("AllowNetworkLocations", "???").ToString
            WriteLog("Check_WordTrustCenter: AllowNetworkLocations = " & gvWordNetworkFolder)

        Catch ex As Exception
            gvWordExceptionOK = False
            WriteLog("Check_WordTrustCenter: Wordversion is too old, no trust center")
            WriteLog("Check_WordTrustCenter: <-")
            Exit Sub
        End Try

        Using lBaseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Default)
            Dim lTrustKey As RegistryKey = lBaseKey.OpenSubKey("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations", RegistryKeyPermissionCheck.ReadSubTree)
            ' Each trusted location is its own subkey. gvLastLocation records the one being read,
            ' so after an error it names the location that failed.
            For Each lSubKeyName In lTrustKey.GetSubKeyNames()
                Try
                    gvLastLocation = lSubKeyName
                    ' Missing values fall back to "???" for Path and "0" for AllowSubFolders, so a
                    ' location without these values simply fails the comparisons below.
                    Dim lsubKeyPath = lTrustKey.OpenSubKey(lSubKeyName, RegistryKeyPermissionCheck.ReadSubTree).GetValue("Path", "???")
                    Dim lsubKeyAllowSubfolders = lTrustKey.OpenSubKey(lSubKeyName, RegistryKeyPermissionCheck.ReadSubTree).GetValue("AllowSubFolders", "0")
                    WriteLog("Check_WordTrustCenter: " & lSubKeyName & " = Path: " & lsubKeyPath.ToString & ", Subfolder: " & lsubKeyAllowSubfolders)

                    ' The comparison is case-insensitive and requires a trailing backslash. For
                    ' example, with gvServer "SRV" and gvShare "Daten", only a Path of
                    ' "\\srv\daten\" matches.
                    If LCase(lsubKeyPath) = "\\" & LCase(gvServer) & "\" & LCase(gvShare) & "\" Then
                        ' A matching location counts as an exception either way. Without
                        ' AllowSubFolders "1", gvWordExceptionWithoutSubfolder is also set. The
                        ' flags are only ever set here, never cleared, so a later non-matching
                        ' location does not undo an earlier match.
                        If lsubKeyAllowSubfolders = "1" Then
                            gvWordExceptionOK = True
                            gvWordLocation = lSubKeyName
                        Else
                            gvWordExceptionOK = True
                            gvWordExceptionWithoutSubfolder = True
                            gvWordLocation = lSubKeyName
                        End If
                    End If
                Catch ex As Exception
                    WriteLog("Check_WordTrustCenter: Error = " & ex.Message)
                End Try
                WriteLog("Check_WordTrustCenter: gvWordExceptionOK = " & gvWordExceptionOK)
                WriteLog("Check_WordTrustCenter: <-")
            Next ' Subkey
        End Using
    End Sub

    '============================================================================================================
End Module
