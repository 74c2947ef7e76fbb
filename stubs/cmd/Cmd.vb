' Stand-in for cmd.exe on the stand-in Windows machine. It runs nothing: every command it is given
' ("/C shutdown -r -f -t 0" when DordeTro restarts the PC) is only appended to cmd.log in the
' current folder, the state folder of the stand-in machine, so a restart request can be seen.
Imports System.IO

Module Cmd
    Sub Main(args As String())
        File.AppendAllText("cmd.log", String.Join(" ", args) & vbLf)
    End Sub
End Module
