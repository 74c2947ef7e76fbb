' Stand-in for powershell.exe on the stand-in Windows machine. It knows the one command DordeTro
' sends, -Command "& {Add-MpPreference -ExclusionPath <path>}", and adds the path as Windows
' Defender does: a value named after the path under
' HKLM\SOFTWARE\Microsoft\Windows Defender\Exclusions\Paths (Mono's registry). The path is taken
' as it arrives; Mono splits the argument string with shell rules, so backslashes can be lost
' on the way (see the README). Any other command exits with 1.
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Module Powershell
    Function Main(args As String()) As Integer
        Dim lMatch = Regex.Match(String.Join(" ", args), "^-Command\s+&\s*\{\s*Add-MpPreference\s+-ExclusionPath\s+(?<path>.*?)\s*\}$", RegexOptions.IgnoreCase)
        If Not lMatch.Success Then
            Console.Error.WriteLine("powershell (stand-in): unknown command: " & String.Join(" ", args))
            Return 1
        End If
        Dim lPath = lMatch.Groups("path").Value.Trim("'"c, """"c)
        Using lKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows Defender\Exclusions\Paths")
            lKey.SetValue(lPath, 0, RegistryValueKind.DWord)
        End Using
        Return 0
    End Function
End Module
