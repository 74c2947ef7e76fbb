Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ''' <summary>
    ''' A default machine must produce the os line and exactly eleven rows, none left at "???". It
    ''' must also close the waiting dialog and report the all line.
    ''' </summary>
    <Fact>
    Public Sub Start_ShowsTheMachineAndAllRowsAndClosesTheWaitingDialog()
        Dim lOut = New Machine().Run("start")

        Assert.Contains("os|Microsoft Windows 11 Pro, 32 Bit, Arbeitsgruppe = WORKGROUP, physikalischer PC", lOut)
        Dim lRows = Machine.Lines(lOut, "row|")
        Assert.Equal(11, lRows.Length)
        Assert.All(lRows, Sub(r) Assert.DoesNotContain("|???|", r))
        Assert.Contains("waiting|closed", lOut)
        Assert.Contains("all|True|True", lOut)
    End Sub

    <Fact>
    Public Sub Start_EndsWhenThereIsNoServerRoot()
        ' A CFServerRoot of "-" counts as no server environment. Start shows the error dialog and
        ' stops before producing any row.
        Dim lOut = New Machine().Run("reg:HKLM\SOFTWARE\QuaroZo\SharedVar|CFServerRoot|sz|-", "start")

        Assert.Contains(lOut, Function(l) l.StartsWith("dialog|Fehler|Es wurde keine Serverumgebung der Programme von QuaroZo erkannt."))
        Assert.Empty(Machine.Lines(lOut, "row|"))
    End Sub

    <Fact>
    Public Sub Start_EndsOnAWindowsOutsideTheList()
        Dim lMachine As New Machine()
        ' Replacing the operating-system caption with a version outside the list makes start
        ' refuse before any row is produced.
        lMachine.Wmi("root/cimv2/win32_operatingsystem") = "Caption=Microsoft Windows 8.1 Pro" & vbLf

        Dim lOut = lMachine.Run("start")

        Assert.Contains(lOut, Function(l) l.StartsWith("dialog|falsches OS|Dieses Tool ist nur mit folgenden Windowsversionen nutzbar:"))
        Assert.Empty(Machine.Lines(lOut, "row|"))
    End Sub

End Class
