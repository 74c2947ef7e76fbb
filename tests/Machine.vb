' Test helper: a stand-in Windows machine of its own for one test, made from stubs/seed by the
' start glue (stubs/standin.sh) under tests/state, and runs of Host (the program) on it.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Xml.Linq

Public Class Machine
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly State As String

    Public Sub New(<CallerMemberName> Optional pName As String = "")
        State = Path.Combine(Root, "tests", "state", pName)
        Bash("rm -rf ""$1"" && . ""$0/stubs/standin.sh"" && standin_prepare ""$1""")
    End Sub

    ' Runs the program through Host with the steps; returns what Host printed (its errors go to
    ' host.err in the state folder).
    Public Function Run(ParamArray pSteps As String()) As String()
        Return Bash(". ""$0/stubs/standin.sh"" && standin_prepare ""$1"" && standin_run ""$1"" mono ""$2"" ""${@:3}"" 2>>""$1/host.err""",
                    GetType(Machine).Assembly.Location, pSteps).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ' Starts the update server stand-in of this machine; the caller stops it with Kill.
    Public Function UpdateServer() As Process
        Return Process.GetProcessById(CInt(Bash(". ""$0/stubs/standin.sh"" && standin_updates ""$1"" && trap - EXIT && echo $standin_pids")))
    End Function

    Private Function Bash(pScript As String, ParamArray pArgs As Object()) As String
        Dim lInfo As New ProcessStartInfo("bash") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        lInfo.Arguments = String.Join(" ", {"-c", pScript, Root, State}.Concat(pArgs.SelectMany(Function(a) If(TypeOf a Is String(), CType(a, String()), {CStr(a)}))).
                                          Select(Function(a) "'" & a.Replace("'", "'\''") & "'"))
        Using lProcess = Process.Start(lInfo)
            Dim lOutput = lProcess.StandardOutput.ReadToEnd()
            lProcess.WaitForExit()
            Return lOutput
        End Using
    End Function

    ' The lines of a run that start with the prefix, in order, e.g. row 1 after start and after a click.
    Public Shared Function Lines(pOutput As String(), pPrefix As String) As String()
        Return pOutput.Where(Function(l) l.StartsWith(pPrefix)).ToArray()
    End Function

    ' A registry value as the stand-in machine keeps it on disk, e.g. Value("registry/LocalMachine/
    ' system/currentcontrolset/control/power", "HibernateEnabled"); Nothing when it is missing.
    Public Function Value(pKey As String, pName As String) As String
        Dim lFile = Path.Combine(State, pKey, "values.xml")
        If Not File.Exists(lFile) Then Return Nothing
        Return XDocument.Load(lFile).Root.Elements("value").Where(Function(v) v.Attribute("name").Value = pName).Select(Function(v) v.Value.Trim()).FirstOrDefault()
    End Function

    Public Function ValueNames(pKey As String) As String()
        Return XDocument.Load(Path.Combine(State, pKey, "values.xml")).Root.Elements("value").Select(Function(v) v.Attribute("name").Value).ToArray()
    End Function

    ' A WMI class of the machine description, e.g. "root/cimv2/power/win32_powerplan".
    Public Property Wmi(pClass As String) As String
        Get
            Return File.ReadAllText(Path.Combine(State, "wmi", pClass & ".txt"))
        End Get
        Set(pText As String)
            File.WriteAllText(Path.Combine(State, "wmi", pClass & ".txt"), pText)
        End Set
    End Property
End Class
