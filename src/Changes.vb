' Applies a fixed set of machine and user settings to this PC: registry values, Windows Defender
' exclusions through PowerShell, and power options through powercfg. Each public Change_ routine
' handles one row of MainForm. Each reads its inputs from global gv variables that are filled
' elsewhere, then performs its writes or process runs. On success it disables that row's button,
' shows a green dot and updates the row's label and tooltip. The three SetRegistry routines are
' the shared writers: they pick the hive, choose the 32- or 64-bit view from gvBits, create the
' key if needed and store one value of the kind named by a string. Most failures are shown in a
' message box and logged through MainForm.WriteLog, leaving the row as it was; the IPv6, page-file
' and offline-files routines also set gvRestartRequired.
Imports Microsoft.Win32

Module Changes

    ''' <summary>
    ''' Writes one value under HKEY_LOCAL_MACHINE. A gvBits value of "32" opens the 32-bit view and
    ''' "64" the 64-bit view; any other gvBits value writes nothing but still logs entry and exit.
    ''' ValueKind must be exactly "REG_DWORD", "REG_SZ" or "REG_MULTI_SZ" (case-sensitive); any
    ''' other kind is silently ignored. The routine is declared without a return type, so it returns
    ''' Object, and with no Return it is always Nothing; callers use it only for the side effect.
    ''' Exceptions from opening or writing are not caught here and reach the caller's Try.
    ''' </summary>
    Public Function SetRegistryHKLM(SubKey As String, ValueName As String, Value As String, ValueKind As String)
        MainForm.WriteLog("SetRegistryHKLM: ->", True, "")
        ' The value is logged before it is written, so the log shows what was attempted even when
        ' the write throws.
        MainForm.WriteLog("SetRegistryHKLM: SubKey = " & SubKey & ", ValueName = " & ValueName & ", Value = " & Value & ", ValueKind = " & ValueKind, True, "")
        If gvBits = "32" Then
            ' OpenBaseKey with Registry32 gives the 32-bit view, so on a 64-bit system keys that
            ' are redirected for 32-bit programs resolve to their WOW6432Node counterparts,
            ' whatever bitness this process has.
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                If ValueKind = "REG_DWORD" Then
                    ' CreateSubKey opens the key if it exists or creates every missing level of
                    ' the path, so callers need not create parents first; the Using block closes
                    ' the handle after the single write.
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        ' Value arrives as a string and SetValue converts it for the DWord kind,
                        ' e.g. "255" is stored as 255; a non-numeric or out-of-range string makes
                        ' SetValue throw.
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
                    End Using
                ElseIf ValueKind = "REG_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.String)
                    End Using
                ElseIf ValueKind = "REG_MULTI_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        ' The braces wrap Value in a one-element array, so the multi-string holds
                        ' exactly one entry; spaces inside Value are not split, e.g.
                        ' "c:\pagefile.sys 8192 8192" stays one string.
                        targetKey.SetValue(ValueName, {Value}, RegistryValueKind.MultiString)
                    End Using
                End If
            End Using
        ElseIf gvBits = "64" Then
            ' Same three branches as above, against the 64-bit view.
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                If ValueKind = "REG_DWORD" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
                    End Using
                ElseIf ValueKind = "REG_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.String)
                    End Using
                ElseIf ValueKind = "REG_MULTI_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, {Value}, RegistryValueKind.MultiString)
                    End Using
                End If
            End Using
        End If
        MainForm.WriteLog("SetRegistryHKLM: <-", True, "")
    End Function

    ''' <summary>
    ''' Same contract as SetRegistryHKLM but under HKEY_CURRENT_USER, which is the hive of the
    ''' account this process runs under; when the tool runs under an account other than the
    ''' signed-in user, that account's settings change.
    ''' </summary>
    Public Function SetRegistryHKCU(SubKey As String, ValueName As String, Value As String, ValueKind As String)
        MainForm.WriteLog("SetRegistryHKCU: ->", True, "")
        MainForm.WriteLog("SetRegistryHKCU: SubKey = " & SubKey & ", ValueName = " & ValueName & ", Value = " & Value & ", ValueKind = " & ValueKind, True, "")
        If gvBits = "32" Then
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry32)
                If ValueKind = "REG_DWORD" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
                    End Using
                ElseIf ValueKind = "REG_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.String)
                    End Using
                ElseIf ValueKind = "REG_MULTI_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, {Value}, RegistryValueKind.MultiString)
                    End Using
                End If
            End Using
        ElseIf gvBits = "64" Then
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry64)
                If ValueKind = "REG_DWORD" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
                    End Using
                ElseIf ValueKind = "REG_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.String)
                    End Using
                ElseIf ValueKind = "REG_MULTI_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, {Value}, RegistryValueKind.MultiString)
                    End Using
                End If
            End Using
        End If
        MainForm.WriteLog("SetRegistryHKCU: <-", True, "")
    End Function

    ''' <summary>
    ''' Same contract again under HKEY_USERS, so SubKey must begin with a loaded profile's SID, as
    ''' Change_Updates does.
    ''' </summary>
    Public Function SetRegistryHKU(SubKey As String, ValueName As String, Value As String, ValueKind As String)
        MainForm.WriteLog("SetRegistryHKU: ->", True, "")
        MainForm.WriteLog("SetRegistryHKU: SubKey = " & SubKey & ", ValueName = " & ValueName & ", Value = " & Value & ", ValueKind = " & ValueKind, True, "")
        If gvBits = "32" Then
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.Users, RegistryView.Registry32)
                If ValueKind = "REG_DWORD" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
                    End Using
                ElseIf ValueKind = "REG_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.String)
                    End Using
                ElseIf ValueKind = "REG_MULTI_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, {Value}, RegistryValueKind.MultiString)
                    End Using
                End If
            End Using
        ElseIf gvBits = "64" Then
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.Users, RegistryView.Registry64)
                If ValueKind = "REG_DWORD" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
                    End Using
                ElseIf ValueKind = "REG_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, Value, RegistryValueKind.String)
                    End Using
                ElseIf ValueKind = "REG_MULTI_SZ" Then
                    Using targetKey As RegistryKey = baseKey.CreateSubKey(SubKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        targetKey.SetValue(ValueName, {Value}, RegistryValueKind.MultiString)
                    End Using
                End If
            End Using
        End If
        MainForm.WriteLog("SetRegistryHKU: <-", True, "")
    End Function

    ''' <summary>
    ''' Writes DisabledComponents into the Tcpip6 parameters, with one value when gvIsDomainCtrl is
    ''' True and another for every other machine, and flags that a restart is needed.
    ''' </summary>
    Public Sub Change_IPv6()
        MainForm.WriteLog("Change_IPv6: ->", True, "")
        Try
            If gvIsDomainCtrl Then
                ' CurrentControlSet is the system's alias for the active numbered control set;
                ' ControlSet001 is written directly as well, so that set carries the value even
                ' when it is not the one currently mapped.
                SetRegistryHKLM("SYSTEM\CurrentControlSet\Services\Tcpip6\Parameters", "DisabledComponents", "32", "REG_DWORD")
                SetRegistryHKLM("SYSTEM\ControlSet001\Services\Tcpip6\Parameters", "DisabledComponents", "32", "REG_DWORD")
            Else
                SetRegistryHKLM("SYSTEM\CurrentControlSet\Services\Tcpip6\Parameters", "DisabledComponents", "255", "REG_DWORD")
                SetRegistryHKLM("SYSTEM\ControlSet001\Services\Tcpip6\Parameters", "DisabledComponents", "255", "REG_DWORD")
            End If
            ' Set only after both writes succeeded; if the second write throws, the first value
            ' stays written but the flag and the row are left unchanged.
            gvRestartRequired = True
            ' Marks row 1 done: the button is disabled so the change can't be re-applied from the
            ' form, and the dot, label and tooltip show the new state.
            MainForm.Btn_Row1.Enabled = False
            MainForm.Picture_Row1.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row1.Text = "Deaktiviert"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row1, "IPv6 ist an diesem PC deaktiviert. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_IPv6: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern von IPv6 aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Failures are logged with "Error" as the third WriteLog argument, while progress
            ' lines pass an empty string.
            MainForm.WriteLog("Change_IPv6: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_IPv6: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the PagingFiles setting with a single fixed entry and flags a restart.
    ''' </summary>
    Public Sub Change_Pagefile()
        MainForm.WriteLog("Change_Pagefile: ->", True, "")
        Try
            ' gvPageFileIsMultistring is filled elsewhere; when it is False the existing value is
            ' deleted first, so the write below creates it anew as a multi-string.
            If gvPageFileIsMultistring = False Then
                MainForm.WriteLog("Change_Pagefile: Delete PagingFiles", True, "")
                ' Opened through Registry.LocalMachine, i.e. the process's own view rather than
                ' the gvBits view that SetRegistryHKLM uses; the key lies under SYSTEM, whose
                ' paths are the same in both views.
                Using skey As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management\", True)
                    ' DeleteValue without its throw flag throws if PagingFiles is missing, and
                    ' OpenSubKey yields Nothing if the key is missing; in either case control goes
                    ' to the Catch and the new value below is not written.
                    skey.DeleteValue("PagingFiles")
                End Using
            End If
            ' The single entry is the path followed by two equal sizes, which the row's tooltip
            ' then reports as a fixed size.
            SetRegistryHKLM("SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "PagingFiles", "c:\pagefile.sys 8192 8192", "REG_MULTI_SZ")
            gvRestartRequired = True
            MainForm.Btn_Row2.Enabled = False
            MainForm.Picture_Row2.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row2.Text = "Optimal"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row2, "Die Auslagerungsgröße hat eine feste Größe. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Pagefile: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern der Auslagerungsdatei aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Pagefile: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Pagefile: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes Start = 4 for the CSC and CscService entries in both the live control-set alias and
    ''' ControlSet001, then flags a restart. The four writes run in order, so a failure part-way
    ''' leaves the earlier ones in place.
    ''' </summary>
    Public Sub Change_Offlinefiles()
        MainForm.WriteLog("Change_Offlinefiles: ->", True, "")
        Try
            SetRegistryHKLM("SYSTEM\ControlSet001\services\CSC", "Start", "4", "REG_DWORD")
            SetRegistryHKLM("SYSTEM\CurrentControlSet\services\CSC", "Start", "4", "REG_DWORD")
            SetRegistryHKLM("SYSTEM\ControlSet001\services\CscService", "Start", "4", "REG_DWORD")
            SetRegistryHKLM("SYSTEM\CurrentControlSet\services\CscService", "Start", "4", "REG_DWORD")
            gvRestartRequired = True
            MainForm.Btn_Row6.Enabled = False
            MainForm.Picture_Row6.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row6.Text = "Deaktiviert"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row6, "Die Offlinedateien sind schon deaktiviert. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Offlinefiles: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern der Offlinedateien aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Offlinefiles: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Offlinefiles: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds gvServer as a zone-mapped domain with a "file" value of 2 and sets value 1806 of zone 2
    ''' to 0, both in the current user's hive; no restart flag is set.
    ''' </summary>
    Public Sub Change_Internetsettings()
        MainForm.WriteLog("Change_Internetsettings: ->", True, "")
        Try
            ' InStr with CompareMethod.Text matches case-insensitively, and the surrounding spaces
            ' require 2025 to stand as a separate word. For example, gvOS = "Microsoft Windows
            ' Server 2025 Standard" returns a position above 0 and selects EscDomains, while a
            ' 2022 name uses Domains.
            If InStr(1, gvOS, " 2025 ", CompareMethod.Text) > 0 Then
                ' gvServer becomes the last key level, e.g. a server named srv01 yields
                ' ...\EscDomains\srv01.
                SetRegistryHKCU("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\EscDomains\" & gvServer, "file", "2", "REG_DWORD")
            Else
                SetRegistryHKCU("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\" & gvServer, "file", "2", "REG_DWORD")
            End If
            ' Zone 2 is set the same way whichever domain branch ran above.
            SetRegistryHKCU("Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1806", "0", "REG_DWORD")

            MainForm.Btn_Row7.Enabled = False
            MainForm.Picture_Row7.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row7.Text = "korrekt eingestellt"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row7, "Die empfohlenen Einstellungen sind korrekt gesetzt. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Internetsettings: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern der Interneteinstellungen aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Internetsettings: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Internetsettings: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets LegacyDefaultPrinterMode to 1 in the current user's hive, and the row then reports that
    ''' Windows does not manage the default printer.
    ''' </summary>
    Public Sub Change_Printer()
        MainForm.WriteLog("Change_Printer: ->", True, "")
        Try
            SetRegistryHKCU("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows", "LegacyDefaultPrinterMode", "1", "REG_DWORD")
            MainForm.Btn_Row8.Enabled = False
            MainForm.Picture_Row8.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row8.Text = "wird nicht von Windows verwaltet"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row8, "Der Standarddrucker wird nicht von Windows verwaltet. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Printer: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern der Druckerkonfiguration aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Printer: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Printer: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes DownloadMode = 0 into the delivery-optimization settings of the profile under
    ''' HKEY_USERS\S-1-5-20, the well-known SID of the Network Service account; the key is created
    ''' if missing.
    ''' </summary>
    Public Sub Change_Updates()
        MainForm.WriteLog("Change_Updates: ->", True, "")
        Try
            SetRegistryHKU("S-1-5-20\Software\Microsoft\Windows\CurrentVersion\DeliveryOptimization\Settings", "DownloadMode", "0", "REG_DWORD")
            MainForm.Btn_Row9.Enabled = False
            MainForm.Picture_Row9.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row9.Text = "Deaktiviert"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row9, "Windows übermittelt keine Updates an andere PC im lokalen Netzwerk. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Updates: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern der Druckerkonfiguration aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Updates: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Updates: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds Windows Defender exclusions by running Add-MpPreference in a hidden PowerShell once per
    ''' path, one after another. It adds the data share by UNC path and by drive letter, two fixed
    ''' program folders, and, when gvIsCFServer is True, further folders found on this machine. Each
    ''' run is awaited but its exit code is not read, so only errors starting a process reach the
    ''' Catch, and exclusions added before such an error remain.
    ''' </summary>
    Public Sub Change_Defender()
        MainForm.WriteLog("Change_Defender: ->", True, "")
        Try
            Dim PS As System.Diagnostics.Process
            ' One ProcessStartInfo is reused for every run; only Arguments changes between them.
            Dim PSI As New ProcessStartInfo
            PSI.FileName = "powershell.exe"
            ' With UseShellExecute False, CreateNoWindow applies, so no console window appears.
            PSI.UseShellExecute = False
            PSI.CreateNoWindow = True

            MainForm.WriteLog("Change_Defender: Set Exclusion = UNC-Path", True, "")
            ' Variable text goes inside a PowerShell single-quoted string, where a quote is
            ' written as two; Replace doubles them (share a'b becomes 'a''b') so a quote cannot
            ' end the string early. The result has the form '\\server\share'.
            PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath '\\" & Replace(gvServer, "'", "''") & "\" & Replace(gvShare, "'", "''") & "'}"""
            PS = Process.Start(PSI)
            ' Waiting keeps the runs strictly sequential, so each exclusion is added before the
            ' next one starts.
            PS.WaitForExit()
            MainForm.WriteLog("Change_Defender: Set Exclusion = NetDriveLetter", True, "")
            ' The trailing backslash is appended here, so if gvNetdriveletter holds Z: the path
            ' passed is Z:\.
            PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath '" & Replace(gvNetdriveletter, "'", "''") & "\'}"""
            PS = Process.Start(PSI)
            PS.WaitForExit()
            MainForm.WriteLog("Change_Defender: Set Exclusion = x86\Forum", True, "")
            ' Fixed paths contain spaces, so they are enclosed in escaped double quotes nested
            ' inside the already quoted -Command argument instead of single quotes.
            PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath """"""C:\Program Files (x86)\QuaroZo""""""}"""
            PS = Process.Start(PSI)
            PS.WaitForExit()
            MainForm.WriteLog("Change_Defender: Set Exclusion = Public\Forum", True, "")
            PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath """"""C:\Users\Public\QuaroZo""""""}"""
            PS = Process.Start(PSI)
            PS.WaitForExit()

            ' Each extra exclusion is added only if its folder exists, so folders absent on this
            ' machine are skipped.
            If gvIsCFServer Then
                If IO.Directory.Exists("C:\Program Files (x86)\PostgreSQL") Then
                    MainForm.WriteLog("Change_Defender: Set Exclusion = x86\PostgreSQL", True, "")
                    PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath """"""C:\Program Files (x86)\PostgreSQL""""""}"""
                    PS = Process.Start(PSI)
                    PS.WaitForExit()
                End If
                ' The 64-bit Program Files folder is checked only when gvBits reports "64".
                If gvBits = "64" Then
                    If IO.Directory.Exists("C:\Program Files\PostgreSQL") Then
                        MainForm.WriteLog("Change_Defender: Set Exclusion = x64\PostgreSQL", True, "")
                        PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath """"""C:\Program Files\PostgreSQL""""""}"""
                        PS = Process.Start(PSI)
                        PS.WaitForExit()
                    End If
                End If
                ' gvLocalPath is variable text, so it gets the same single-quote doubling as the
                ' share path.
                If IO.Directory.Exists(gvLocalPath) Then
                    MainForm.WriteLog("Change_Defender: Set Exclusion = LocalPath", True, "")
                    PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath '" & Replace(gvLocalPath, "'", "''") & "'}"""
                    PS = Process.Start(PSI)
                    PS.WaitForExit()
                End If

                If IO.Directory.Exists("C:\Program Files\ehex") Then
                    MainForm.WriteLog("Change_Defender: Set Exclusion = x64\ehex", True, "")
                    PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath """"""C:\Program Files\ehex""""""}"""
                    PS = Process.Start(PSI)
                    PS.WaitForExit()
                End If
                If IO.Directory.Exists("C:\ProgramData\ehex") Then
                    MainForm.WriteLog("Change_Defender: Set Exclusion = ProgramData\ehex", True, "")
                    PSI.Arguments = "-Command ""& {Add-MpPreference -ExclusionPath """"""C:\ProgramData\ehex""""""}"""
                    PS = Process.Start(PSI)
                    PS.WaitForExit()
                End If
            End If

            MainForm.Btn_Row10.Enabled = False
            MainForm.Picture_Row10.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row10.Text = "aktiviert und Ausnahmen konfiguriert"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row10, "Der Windows Defender ist aktiviert und alle empfohlenen Ausnahmen sind konfiguriert. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Defender: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Eintragen der Defenderausnahmen aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Defender: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Defender: <-", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets HibernateEnabled to 0 only when gvHiberfil is True; otherwise it just logs entry and
    ''' exit. The Integer 0 is converted to the String "0" for the parameter, and SetRegistryHKLM
    ''' converts it back for the DWORD. No restart flag is set.
    ''' </summary>
    Public Sub Change_Hiberfil()
        MainForm.WriteLog("Change_Hiberfil: ->", True, "")
        If gvHiberfil Then
            Try
                SetRegistryHKLM("SYSTEM\CurrentControlSet\Control\Power", "HibernateEnabled", 0, "REG_DWORD")
                MainForm.Btn_Row3.Enabled = False
                MainForm.Picture_Row3.BackgroundImage = My.Resources.green_dot_50
                MainForm.Lbl_Setting_Row3.Text = "Deaktiviert"
                MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row3, "Es besteht kein Handlungsbedarf")
            Catch ex As Exception
                MessageBox.Show("Folgender Fehler ist beim Ändern des Ruhezustands aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MainForm.WriteLog("Change_Hiberfil: " & ex.Message, True, "Error")
                MainForm.WriteLog("Change_Hiberfil: <-", True, "")
            End Try
        End If
        ' Runs on every path, including after a caught error.
        MainForm.WriteLog("Change_Hiberfil: <-", True, "")
    End Sub

    ''' <summary>
    ''' Does nothing when gvEnergyHighPowerPlanID already equals gvActiveEnergyplanID. Otherwise, if
    ''' gvEneryHighPowerExists is True, it activates that plan with powercfg /s. If not, it sets the
    ''' setting named by gvInstanceIDProzessor and gvInstanceIDminimalProcPower in the active plan
    ''' for AC power. Success means exit code 0. There is no Try here, so an exception from
    ''' Process.Start reaches the caller.
    ''' </summary>
    Public Sub Change_Energyplan()
        MainForm.WriteLog("Change_Energyplan: ->", True, "")
        Dim PS As System.Diagnostics.Process
        Dim PSI As System.Diagnostics.ProcessStartInfo
        If gvEnergyHighPowerPlanID <> gvActiveEnergyplanID Then
            If gvEneryHighPowerExists Then
                PSI = New ProcessStartInfo
                PSI.FileName = "powercfg.exe"
                PSI.UseShellExecute = False
                PSI.CreateNoWindow = True
                ' powercfg gets the ID without braces, which are stripped in two passes over every
                ' occurrence (start 1, count -1); an ID stored as {A-B} becomes the argument /s
                ' A-B.
                PSI.Arguments = "/s " & Replace(gvEnergyHighPowerPlanID, "{", "", 1, -1, CompareMethod.Text)
                PSI.Arguments = Replace(PSI.Arguments, "}", "", 1, -1, CompareMethod.Text)
                MainForm.WriteLog("Change_Energyplan: Set Eneryplan = " & PSI.Arguments, True, "")
                PS = Process.Start(PSI)
                PS.WaitForExit()
                ' Only exit code 0 updates the row; any other code is shown, logged, and the row
                ' stays unchanged.
                If PS.ExitCode = 0 Then
                    MainForm.Btn_Row4.Enabled = False
                    MainForm.Picture_Row4.BackgroundImage = My.Resources.green_dot_50
                    MainForm.Lbl_Setting_Row4.Text = "Höchstleistung"
                    MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row4, "Die Prozessorleistung steht auf Höchstleistung. Es besteht kein Handlungsbedarf.")
                Else
                    MessageBox.Show("Der Energiesparplan konnte nicht auf Höchstleistung gesetzt werden", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    MainForm.WriteLog("Change_Energyplan: " & PS.ExitCode, True, "Error")
                End If
            Else
                PSI = New ProcessStartInfo
                PSI.FileName = "powercfg.exe"
                PSI.UseShellExecute = False
                PSI.CreateNoWindow = True
                ' The arguments are plan, subgroup and setting IDs followed by the new index; hex
                ' 0x00000064 is 100, the 100% named in the error message below. Only the AC index
                ' is changed.
                PSI.Arguments = "/SETACVALUEINDEX " & gvActiveEnergyplanID & " " & gvInstanceIDProzessor & " " & gvInstanceIDminimalProcPower & " 0x00000064"
                ' Replacing across the whole argument string removes the braces from all three IDs
                ' at once.
                PSI.Arguments = Replace(PSI.Arguments, "}", "", 1, -1, CompareMethod.Text)
                PSI.Arguments = Replace(PSI.Arguments, "{", "", 1, -1, CompareMethod.Text)
                MainForm.WriteLog("Change_Energyplan: SETACVALUEINDEX = " & PSI.Arguments, True, "")
                PS = Process.Start(PSI)
                PS.WaitForExit()
                If PS.ExitCode = 0 Then
                    MainForm.Btn_Row4.Enabled = False
                    MainForm.Picture_Row4.BackgroundImage = My.Resources.green_dot_50
                    MainForm.Lbl_Setting_Row4.Text = "Höchstleistung"
                    MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row4, "Die Prozessorleistung steht auf Höchstleistung. Es besteht kein Handlungsbedarf.")
                Else
                    MessageBox.Show("Der Prozessorleistung konnte nicht auf 100% gesetzt werden", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    MainForm.WriteLog("Change_Energyplan: " & PS.ExitCode, True, "Error")
                End If
            End If
        End If
        MainForm.WriteLog("Change_Energyplan: <-", True, "")
    End Sub

    ''' <summary>
    ''' Sets the AC standby timeout through powercfg and marks row 5 done on exit code 0; any other
    ''' code is reported after the exit log line. There is no Try, so a failure to start
    ''' powercfg.exe propagates to the caller.
    ''' </summary>
    Public Sub Change_Energysafer()
        MainForm.WriteLog("Change_Energysafer: ->", True, "")
        Dim PS As System.Diagnostics.Process
        Dim PSI As System.Diagnostics.ProcessStartInfo
        PSI = New ProcessStartInfo
        PSI.FileName = "powercfg.exe"
        PSI.UseShellExecute = False
        PSI.CreateNoWindow = True
        ' -x is powercfg's short form of /change; the timeout is in minutes, and 0 switches
        ' standby off on AC power, matching the label set below.
        PSI.Arguments = "-x -standby-timeout-ac 0"
        MainForm.WriteLog("Change_Energyplan: Standby-Timeout-AC = " & PSI.Arguments, True, "")
        PS = Process.Start(PSI)
        PS.WaitForExit()
        If PS.ExitCode = 0 Then
            MainForm.Btn_Row5.Enabled = False
            MainForm.Picture_Row5.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row5.Text = "Deaktiviert"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row5, "Der Energiesparmodus ist deaktiviert. Es besteht kein Handlungsbedarf.")
        End If
        MainForm.WriteLog("Change_Energysafer: <-", True, "")
        ' Evaluated after the exit log line, so on failure the log shows "<-" both before and
        ' after the error entry.
        If PS.ExitCode <> 0 Then
            MessageBox.Show("Der Energiesparmodus konnte nicht deaktiviert werden", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Energysafer: " & PS.ExitCode, True, "Error")
            MainForm.WriteLog("Change_Energysafer: <-", True, "")
        End If
    End Sub

    ''' <summary>
    ''' Makes \\gvServer\gvShare a trusted location, using three flags filled elsewhere.
    ''' gvWordNetworkFolder = "0" first allows network locations. gvWordExceptionOK False adds a new
    ''' Location key. Otherwise gvWordExceptionWithoutSubfolder enables subfolders on the existing
    ''' entry gvWordLocation. If none of these apply, only the row is updated.
    ''' </summary>
    Public Sub Change_Word()
        MainForm.WriteLog("Change_Word: ->", True, "")
        ' gvLastLocation names the last existing location key; removing "Location"
        ' case-insensitively leaves its number, e.g. "Location7" gives 7 and the new entry becomes
        ' Location8. This runs before the Try, so text that is not a valid Int16 throws to the
        ' caller.
        Dim lastLocationKey As Integer = Convert.ToInt16(Replace(gvLastLocation, "Location", "", 1, -1, CompareMethod.Text))
        MainForm.WriteLog("Change_Word: Last Location Key = " & lastLocationKey.ToString, True, "")
        Try
            If gvWordNetworkFolder = "0" Then
                ' The version is completed with ".0", e.g. gvWordVersion 16 gives the key segment
                ' 16.0; the Integer 1 is converted to "1" for the DWORD write.
                SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations", "AllowNetworkLocations", 1, "REG_DWORD")
                MainForm.WriteLog("Change_Word: setting 'AllowNetworkLocations' = ok", True, "")
            End If
            If gvWordExceptionOK = False Then
                ' All four values go under the same new key, which this first call creates; if a
                ' later call throws, the key remains with only the values already written.
                SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations\Location" & CStr(lastLocationKey + 1), "AllowSubFolders", 1, "REG_DWORD")
                ' The stored path ends with a backslash, e.g. \\srv01\daten\ for server srv01 and
                ' share daten.
                SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations\Location" & CStr(lastLocationKey + 1), "Path", "\\" & gvServer & "\" & gvShare & "\", "REG_SZ")
                SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations\Location" & CStr(lastLocationKey + 1), "Description", "QuaroZo Datenordner", "REG_SZ")
                SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations\Location" & CStr(lastLocationKey + 1), "Date", Date.Now.ToString("MM/dd/yyy HH:mm"), "REG_SZ")
                MainForm.WriteLog("Change_Word: setting 'Trusted Locations' = ok", True, "")
            Else
                If gvWordExceptionWithoutSubfolder Then
                    ' This updates the existing entry for the share, which Check_WordTrustCenter
                    ' keeps in gvWordLocation.
                    SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations\" & gvWordLocation, "AllowSubFolders", 1, "REG_DWORD")
                    ' Date is refreshed together with AllowSubFolders, in the same format used for
                    ' a new entry.
                    SetRegistryHKCU("Software\Microsoft\Office\" & gvWordVersion & ".0\Word\Security\Trusted Locations\" & gvWordLocation, "Date", Date.Now.ToString("MM/dd/yyy HH:mm"), "REG_SZ")
                    MainForm.WriteLog("Change_Word: setting 'AllowSubfolders' in 'Trusted Locations' = ok", True, "")
                End If
            End If
            ' Reached after any combination of the branches above, including when none of them
            ' wrote anything.
            MainForm.Btn_Row11.Enabled = False
            MainForm.Picture_Row11.BackgroundImage = My.Resources.green_dot_50
            MainForm.Lbl_Setting_Row11.Text = "Ausnahmen OK"
            MainForm.lTooltip.SetToolTip(MainForm.Picture_Info_Row11, "Die Ausnahmen im Word Trust Center sind korrekt eingetragen. Es besteht kein Handlungsbedarf.")
            MainForm.WriteLog("Change_Word: <-", True, "")
        Catch ex As Exception
            MessageBox.Show("Folgender Fehler ist beim Ändern der Word-Ausnahmen aufgetreten:" & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.WriteLog("Change_Word: " & ex.Message, True, "Error")
            MainForm.WriteLog("Change_Word: <-", True, "")
        End Try
    End Sub

End Module
