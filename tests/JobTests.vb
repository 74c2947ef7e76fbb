Imports System.IO
Imports System.Reflection
Imports Xunit

' Correct all, the restart prompt, the About box and the debug log, each through the window.
Public Class JobTests

    <Fact>
    Public Sub CorrectAll_RunsEveryRowOnceAndDisablesItself()
        Dim lMachine As New Machine()
        Dim lOut = lMachine.Run("start", "click:Btn_All_Corrections")

        Dim lAfter = Machine.Lines(lOut, "row|").Skip(11).ToArray()
        Assert.All(lAfter, Sub(r) Assert.Matches("^row\|\d+\|green\|.*\|True\|False$", r))
        Assert.Equal("all|True|False", Machine.Lines(lOut, "all|").Last())
        Assert.Equal("waiting|closed", Machine.Lines(lOut, "waiting|").Last())
        Assert.Equal("0", lMachine.Value("registry/LocalMachine/system/currentcontrolset/control/power", "HibernateEnabled"))
        Assert.Equal("1", lMachine.Value("home/.mono/registry/CurrentUser/software/microsoft/windows nt/currentversion/windows", "LegacyDefaultPrinterMode"))
        Assert.Contains("SettingIndexValue=0", lMachine.Wmi("root/cimv2/power/win32_powersettingdataindex"))

        ' The next start reads every row as corrected but Defender, whose exclusions arrived
        ' without their backslashes (README).
        Dim lNext = Machine.Lines(lMachine.Run("start"), "row|")
        Assert.All(lNext.Where(Function(r) Not r.StartsWith("row|10|")), Sub(r) Assert.Contains("|green|", r))
        Assert.Contains("row|10|yellow|Anzahl fehlender Ausnahmen: 2|True|True", lNext)
    End Sub

    <Fact>
    Public Sub Restart_AfterACorrectionAsksAndOnYesRunsShutdownThroughCmd()
        Dim lQuestion = "dialog|Frage|Der PC muss neu gestartet werden, damit die Änderungen wirksam werden. Soll der Neustart jetzt erfolgen?"
        Dim lNo As New Machine()
        Assert.Contains(lNo.Run("start", "click:Btn_Row6", "answer:No"), Function(l) l.StartsWith(lQuestion))
        Assert.False(File.Exists(Path.Combine(lNo.State, "cmd.log")))

        Dim lYes As New Machine()
        Assert.Contains(lYes.Run("start", "click:Btn_Row6", "answer:Yes"), Function(l) l.StartsWith(lQuestion))
        Assert.Equal("/C shutdown -r -f -t 0" & vbLf, File.ReadAllText(Path.Combine(lYes.State, "cmd.log")))
    End Sub

    <Fact>
    Public Sub About_ShowsNameAndVersion()
        Dim lVersion = GetType(MainForm).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion
        Dim lOut = New Machine().Run("start", "click:Picture_Programm")
        Assert.Contains("dialog|Info|JALNEDOR Windows Check Version " & lVersion, lOut)
    End Sub

    <Fact>
    Public Sub DebugLog_IsWrittenOnlyWithTheArgumentDebug()
        Dim lMachine As New Machine()
        Dim lLog = Path.Combine(lMachine.State, "drive_c", "Users", "Public", "Quarozo", "log", "DordeTro.log")
        lMachine.Run("start")
        Assert.False(File.Exists(lLog))

        lMachine.Run("debug", "start")
        Dim lLines = File.ReadAllLines(lLog)
        Assert.StartsWith("JALNEDOR Windows Check Version ", lLines(0))
        Assert.Contains(lLines, Function(l) l.EndsWith(vbTab & "getOS: Caption = Microsoft Windows 11 Pro"))
        Assert.Contains(lLines, Function(l) l.EndsWith(vbTab & "BackgroundWorker_Check_RunWorkerCompleted: <-"))
    End Sub

End Class
