Imports System.IO
Imports System.Reflection
Imports Xunit

' "Update suchen" against the update server stand-in, and the rules it rests on.
Public Class UpdateTests
    ''' <summary>
    ''' This is one row as the update server serves it, with columns separated by "???": program
    ''' name, the version filled into {0}, then two download addresses.
    ''' </summary>
    Private Const Row As String = "DordeTro???{0}???https://updates.example/download/DordeTro.exe???https://updates.example/download/DordeTro.exe"

    ''' <summary>
    ''' Writes the row file the server serves and starts the server only when asked. It then starts
    ''' the program in debug, answers Yes and clicks the update link. The Finally kills the server
    ''' even if Run throws, so no server process outlives a test.
    ''' </summary>
    Private Shared Function CheckForUpdate(pMachine As Machine, pUpdates As String, pServer As Boolean) As String()
        File.WriteAllText(Path.Combine(pMachine.State, "updates", "updates.txt"), pUpdates & vbLf)
        Dim lServer = If(pServer, pMachine.UpdateServer(), Nothing)
        Try
            Return pMachine.Run("debug", "start", "answer:Yes", "click:Link_Update")
        Finally
            If lServer IsNot Nothing Then
                lServer.Kill()
                lServer.WaitForExit()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Counts the log lines that mark a database access, which is the number of requests made to
    ''' the update server.
    ''' </summary>
    Private Shared Function Requests(pMachine As Machine) As Integer
        Return File.ReadAllLines(Path.Combine(pMachine.State, "drive_c", "Users", "Public", "Quarozo", "log", "DordeTro.log")).
            Count(Function(l) l.EndsWith(vbTab & "MySQL_Zugriff: ->"))
    End Function

    <Fact>
    Public Sub NewerVersion_IsDownloadedToTempWithAnUpdaterThatCopiesItOverTheProgram()
        Dim lMachine As New Machine()
        Dim lOut = CheckForUpdate(lMachine, String.Format(Row, "1.0.1.0"), True)

        Assert.Contains(lOut, Function(l) l.StartsWith("dialog|Frage|Es ist ein Update verfügbar!"))
        Dim lTemp = Path.Combine(lMachine.State, "drive_c", "Users", "Benutzer", "AppData", "Local", "Temp")
        ' The download in Temp must match the served file byte for byte.
        Assert.Equal(File.ReadAllBytes(Path.Combine(lMachine.State, "updates", "DordeTro.exe")), File.ReadAllBytes(Path.Combine(lTemp, "DordeTro.exe")))
        Dim lUpdater = File.ReadAllLines(Path.Combine(lTemp, "DordeTroUpdater.bat"))
        Assert.Contains("cd C:\Users\Benutzer\AppData\Local\Temp", lUpdater)
        ' The batch file changes to Temp and copies the download over the executable beside the
        ' test assembly.
        Assert.Contains("copy /Y DordeTro.exe """ & Path.GetDirectoryName(GetType(Machine).Assembly.Location) & "\DordeTro.exe""", lUpdater)
    End Sub

    <Fact>
    Public Sub SameVersion_SaysThereIsNoUpdate()
        Dim lMachine As New Machine()
        ' Reads the program's own informational version, so the server offers exactly the running
        ' version.
        Dim lVersion = GetType(MainForm).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion
        Dim lOut = CheckForUpdate(lMachine, String.Format(Row, lVersion), True)
        Assert.Contains(lOut, Function(l) l.StartsWith("dialog|Info|Kein Update verfügbar..."))
        Assert.False(File.Exists(Path.Combine(lMachine.State, "drive_c", "Users", "Benutzer", "AppData", "Local", "Temp", "DordeTro.exe")))
    End Sub

    ''' <summary>
    ''' An unknown program row and an unreachable server both lead to exactly two requests before
    ''' the error dialog appears.
    ''' </summary>
    <Fact>
    Public Sub UnknownProgramOrServerDown_AskTwiceThenShowTheError()
        Dim lUnknown As New Machine()
        Assert.Contains(CheckForUpdate(lUnknown, "AnderesTool???9.9.9.9??????", True), Function(l) l.StartsWith("dialog|Fehler|Programm wurde NICHT in der JALNEDOR-Datenbank gefunden"))
        Assert.Equal(2, Requests(lUnknown))

        Dim lDown As New Machine()
        Assert.Contains(CheckForUpdate(lDown, String.Format(Row, "1.0.1.0"), False), Function(l) l.StartsWith("dialog|Fehler|Verbindungsfehler bei Updateprüfung"))
        Assert.Equal(2, Requests(lDown))
    End Sub

    <Fact>
    Public Sub CompareVersion_DecidesOnTheFirstPartThatDiffers()
        ' Each pair differs in only one position. The first argument is newer only when that
        ' position is larger, and equal versions give False.
        For Each lExample In {({"2.0.0.0", "1.9.9.9", True}), ({"1.0.0.0", "2.0.0.0", False}), ({"1.2.0.0", "1.1.9.9", True}), ({"1.1.0.0", "1.2.0.0", False}),
                              ({"1.1.2.0", "1.1.1.9", True}), ({"1.1.1.0", "1.1.2.0", False}), ({"1.1.1.2", "1.1.1.1", True}), ({"1.1.1.1", "1.1.1.2", False}),
                              ({"1.1.1.1", "1.1.1.1", False})}
            Assert.True(UpdateCheck.Compare_Version(lExample(0), lExample(1)) = lExample(2), String.Join(" vs ", lExample))
        Next
    End Sub

    <Fact>
    Public Sub SplittenUpdateCheck_TakesTheColumnsOfTheFirstRow()
        GlobalVariables.gvsql_dl_dropbox = "unchanged"
        ' The indexes 0, 1, -1 and 3 pick the tool, version, dropbox and dv columns. The -1 leaves
        ' the dropbox column at its previous value. "?S?" ends the first row, so "dv" is read and
        ' the second row is ignored.
        UpdateCheck.SplittenUpdateCheck("DordeTro???1.2.3.4???dropbox???dv?S?Other???9.9.9.9???x???y", 0, 1, -1, 3)
        Assert.Equal({"DordeTro", "1.2.3.4", "unchanged", "dv"}, {GlobalVariables.gvsql_tool, GlobalVariables.gvsql_version, GlobalVariables.gvsql_dl_dropbox, GlobalVariables.gvsql_dl_dv})
    End Sub

End Class
