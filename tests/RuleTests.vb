Imports Microsoft.Win32
Imports Xunit

' The rules the rows rest on. The registry ones run in this process, on the machine of
' tests/state/xunit; those that need the window run the program through Host.
Public Class RuleTests
    ''' <summary>
    ''' Tests write this HKLM key in the test process itself, so a value set here stays until it is
    ''' deleted; that is why tests that need a missing value delete it first.
    ''' </summary>
    Private Const MemoryManagement As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management"
    Private Const Defender As String = "SOFTWARE\Microsoft\Windows Defender"

    ''' <summary>
    ''' Creates the key path if it is missing and writes one value. The kind defaults to String, so
    ''' plain text needs no argument, but string arrays must pass MultiString.
    ''' </summary>
    Private Shared Sub SetValue(pKey As String, pName As String, pValue As Object, Optional pKind As RegistryValueKind = RegistryValueKind.String)
        Using lKey = Registry.LocalMachine.CreateSubKey(pKey)
            lKey.SetValue(pName, pValue, pKind)
        End Using
    End Sub

    ''' <summary>
    ''' Each row writes PagingFiles as a one-entry multi-string and expects a verdict. "?:" gives
    ''' automatic and sizes 0 0 give system-managed. Equal sizes of 4096 give small, while 8192 8192
    ''' gives ok. Unequal initial and maximum sizes (4096 and 8192) give the size verdict, even
    ''' though the maximum alone would pass.
    ''' </summary>
    <Theory>
    <InlineData("?:\pagefile.sys", "automatisch")>
    <InlineData("C:\pagefile.sys 0 0", "systemverwaltet")>
    <InlineData("C:\pagefile.sys 4096 4096", "klein")>
    <InlineData("C:\pagefile.sys 8192 8192", "ok")>
    <InlineData("C:\pagefile.sys 4096 8192", "Größe")>
    Public Sub CheckPageFileSize_ReadsTheFirstPagingFile(pPagingFile As String, pResult As String)
        SetValue(MemoryManagement, "PagingFiles", {pPagingFile}, RegistryValueKind.MultiString)
        Assert.Equal(pResult, Check.CheckPageFileSize())
    End Sub

    ''' <summary>
    ''' The same value written as a plain String must still be parsed and must leave the
    ''' multi-string flag False. Once the value is deleted, the check returns the text "-1" instead
    ''' of failing.
    ''' </summary>
    <Fact>
    Public Sub CheckPageFileSize_ReadsATextValueAndFailsWithoutOne()
        SetValue(MemoryManagement, "PagingFiles", "C:\pagefile.sys 16384 16384")
        Assert.Equal("ok", Check.CheckPageFileSize())
        Assert.False(GlobalVariables.gvPageFileIsMultistring)

        Registry.LocalMachine.OpenSubKey(MemoryManagement, True).DeleteValue("PagingFiles")
        Assert.Equal("-1", Check.CheckPageFileSize())
    End Sub

    ''' <summary>
    ''' Check_PageFile is True with a single ExistingPageFiles entry and False once that value is
    ''' deleted.
    ''' </summary>
    <Fact>
    Public Sub CheckPageFile_NeedsExistingPageFiles()
        SetValue(MemoryManagement, "ExistingPageFiles", {"\??\C:\pagefile.sys"}, RegistryValueKind.MultiString)
        Assert.True(Check.Check_PageFile())
        Registry.LocalMachine.OpenSubKey(MemoryManagement, True).DeleteValue("ExistingPageFiles")
        Assert.False(Check.Check_PageFile())
    End Sub

    ''' <summary>
    ''' A UNC root yields the server and the last path segment as the share, so "\\srv\data\cf"
    ''' gives srv and cf. A local path yields "PC01" and "Forum" from the machine the tests run on.
    ''' With no value at all, both fields become "???".
    ''' </summary>
    <Fact>
    Public Sub CheckCFServerRoot_TakesServerAndShareFromUncOrThisPcFromALocalPath()
        GlobalVariables.gvBits = "32"
        For Each lExample In {({"\\srv\data", "srv", "data"}), ({"\\srv\data\cf", "srv", "cf"}), ({"D:\Daten", "PC01", "Forum"})}
            SetValue("SOFTWARE\QuaroZo\SharedVar", "CFServerRoot", lExample(0))
            Check.Check_CFServerRoot()
            Assert.Equal({lExample(1), lExample(2)}, {GlobalVariables.gvServer, GlobalVariables.gvShare})
        Next
        Registry.LocalMachine.OpenSubKey("SOFTWARE\QuaroZo\SharedVar", True).DeleteValue("CFServerRoot")
        Check.Check_CFServerRoot()
        Assert.Equal({"???", "???"}, {GlobalVariables.gvServer, GlobalVariables.gvShare})
    End Sub

    <Fact>
    Public Sub CheckDefender_CountsTheMissingExclusions()
        ' These two values form the exclusion "\\SRV01\Daten" that the check looks for.
        ' gvIsCFServer False runs the check as a client.
        GlobalVariables.gvServer = "SRV01"
        GlobalVariables.gvShare = "Daten"
        GlobalVariables.gvIsCFServer = False
        ' Passing False means no error is raised when the key is already gone, so the test always
        ' starts without a Defender key.
        Registry.LocalMachine.DeleteSubKeyTree(Defender, False)
        Check.Check_Defender()
        Assert.Equal("nicht installiert", GlobalVariables.gvDefender)

        ' DisableAntiVirus 1 takes precedence over counting exclusions; only 0 leads to the count
        ' of three.
        SetValue(Defender, "DisableAntiVirus", 1, RegistryValueKind.DWord)
        Check.Check_Defender()
        Assert.Equal("deaktiviert", GlobalVariables.gvDefender)

        SetValue(Defender, "DisableAntiVirus", 0, RegistryValueKind.DWord)
        Check.Check_Defender()
        Assert.Equal("Anzahl fehlender Ausnahmen: 3", GlobalVariables.gvDefender)

        ' Adding the program folder, the public folder and the UNC share as exclusion values
        ' brings the count to zero, which the check reports as "ok".
        For Each lPath In {"C:\Program Files (x86)\QuaroZo", "C:\Users\Public\QuaroZo", "\\SRV01\Daten"}
            SetValue(Defender & "\Exclusions\Paths", lPath, 0, RegistryValueKind.DWord)
        Next
        Check.Check_Defender()
        Assert.Equal("ok", GlobalVariables.gvDefender)
    End Sub

    ''' <summary>
    ''' This test runs the whole program through Machine. CFServerRoot is the local folder D:\Daten,
    ''' and a share at that folder is added to the WMI data. Row 10 is still expected to be yellow
    ''' with three exclusions missing.
    ''' </summary>
    <Fact>
    Public Sub Defender_OnTheServerAlsoCountsTheSharesLocalFolder()
        Dim lMachine As New Machine()
        ' The leading line feed keeps the added share record apart from the records already in the
        ' win32_share output.
        lMachine.Wmi("root/cimv2/win32_share") &= vbLf & "Name=Forum" & vbLf & "Path=D:\Daten" & vbLf
        Dim lOut = lMachine.Run("reg:HKLM\SOFTWARE\QuaroZo\SharedVar|CFServerRoot|sz|D:\Daten", "start")
        Assert.Equal({"row|10|yellow|Anzahl fehlender Ausnahmen: 3|True|True"}, Machine.Lines(lOut, "row|10|"))
    End Sub

    ''' <summary>
    ''' NTDS Start = 2 marks the machine as a domain controller. Clicking row 1's button must write
    ''' DisabledComponents = 32.
    ''' </summary>
    <Fact>
    Public Sub IPv6_OnADomainControllerIsSetTo32WhichShowsGreen()
        Dim lMachine As New Machine()
        lMachine.Run("reg:HKLM\SYSTEM\CurrentControlSet\Services\NTDS|Start|dword|2", "start", "click:Btn_Row1")
        Assert.Equal("32", lMachine.Value("registry/LocalMachine/system/currentcontrolset/services/tcpip6/parameters", "DisabledComponents"))
        ' A second run on the same Machine keeps the registry the click wrote, so row 1 now shows
        ' green without its button.
        Assert.Equal({"row|1|green|IPv4 vor IPv6|False|True"}, Machine.Lines(lMachine.Run("start"), "row|1|"))
    End Sub

    <Fact>
    Public Sub IPv6_32OnAnotherPcIsYellowWithItsButton()
        ' The same value 32 is only yellow on a machine that is not a domain controller.
        Dim lOut = New Machine().Run("reg:HKLM\SYSTEM\CurrentControlSet\Services\Tcpip6\Parameters|DisabledComponents|dword|32", "start")
        Assert.Equal({"row|1|yellow|IPv4 vor IPv6|True|True"}, Machine.Lines(lOut, "row|1|"))
    End Sub

    <Fact>
    Public Sub Word_IsFoundWhenItsServerCommandLineHasASwitch()
        ' The empty name between the bars targets the key's default value. It holds the quoted
        ' path followed by /Automation, and Word must still be found, so row 11 reports the
        ' missing exclusions instead of not found.
        Dim lOut = New Machine().Run("reg:HKLM\SOFTWARE\Classes\CLSID\{00020906-0000-0000-C000-000000000046}\LocalServer32||sz|""C:/Program Files/Microsoft Office/root/Office16/WINWORD.EXE"" /Automation", "start")
        Assert.Equal({"row|11|red|Alle Ausnahmen fehlen|True|True"}, Machine.Lines(lOut, "row|11|"))
    End Sub

    <Fact>
    Public Sub Word_ALocationWithoutSubfoldersIsCorrectedInPlace()
        Dim lMachine As New Machine()
        Dim lLocations = "HKCU\Software\Microsoft\Office\16.0\Word\Security\Trusted Locations"
        ' The trusted location allows network paths but not subfolders. The click must then
        ' correct this same location.
        Dim lOut = lMachine.Run("reg:" & lLocations & "|AllowNetworkLocations|dword|1", "reg:" & lLocations & "\Location0|Path|sz|\\srv01\daten\",
                                "reg:" & lLocations & "\Location0|AllowSubFolders|dword|0", "start", "click:Btn_Row11")
        ' The first line comes from the start and the second from after the click.
        Assert.Equal({"row|11|yellow|Ausnahmen vorhanden, aber ohne Unterordner|True|True", "row|11|green|Ausnahmen OK|True|False"}, Machine.Lines(lOut, "row|11|"))
        ' Current-user values are stored under home/.mono in the machine state, with lowercase key
        ' names.
        Dim lKey = "home/.mono/registry/CurrentUser/software/microsoft/office/16.0/word/security/trusted locations/"
        Assert.Equal("1", lMachine.Value(lKey & "location0", "AllowSubFolders"))
        ' No Location1 exists, proving the click set AllowSubFolders to 1 in place instead of
        ' adding a new location.
        Assert.Null(lMachine.Value(lKey & "location1", "Path"))
    End Sub

End Class
