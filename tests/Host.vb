' Test helper: runs DordeTro in this process as its own start does (the entry point, that is
' My.Application with MainForm) on the stand-in machine of the current folder, carries out the
' steps given as arguments and prints what the program shows, one fact a line:
'   row|N|colour|status|button visible|button enabled, os|text, all|visible|enabled,
'   waiting|open or closed        after start and after each click
'   dialog|title|text             each message box or About box, answered with the set answer
' Steps: reg:KEY|NAME|KIND|VALUE sets a registry value before start (KIND dword or sz, VALUE -
' deletes it), start, answer:DIALOGRESULT, click:CONTROL. At the end the window is closed as
' the user closes it. Any other word (such as debug) only stands on the program's command line.
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

Module Host
    Private mForm As MainForm
    Private mAnswer As DialogResult = DialogResult.OK
    Private ReadOnly mSeen As New HashSet(Of Form)

    Sub Main(args As String())
        Dim lProgram As Thread = Nothing
        For Each lStep In args
            Dim lArg = If(lStep.Contains(":"), lStep.Substring(lStep.IndexOf(":"c) + 1), "")
            Select Case lStep.Split(":"c)(0)
                Case "reg"
                    Dim lParts = lArg.Split("|"c)
                    Using lKey = Hive(lParts(0)).CreateSubKey(KeyPath(lParts(0)))
                        If lParts(3) = "-" Then
                            lKey.DeleteValue(lParts(1), False)
                        Else
                            lKey.SetValue(lParts(1), lParts(3), If(lParts(2) = "dword", RegistryValueKind.DWord, RegistryValueKind.String))
                        End If
                    End Using
                Case "start"
                    lProgram = New Thread(Sub() GetType(MainForm).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}))
                    lProgram.SetApartmentState(ApartmentState.STA)
                    lProgram.Start()
                    Dim lWatcher As New Thread(AddressOf AnswerDialogs) With {.IsBackground = True}
                    lWatcher.Start()
                    WaitIdle()
                    PrintWindow()
                Case "click"
                    Dim lControl = mForm.Controls.Find(lArg, True)(0)
                    mForm.Invoke(New Action(Sub() Click(lControl)))
                    WaitIdle()
                    PrintWindow()
                Case "answer"
                    mAnswer = [Enum].Parse(GetType(DialogResult), lArg)
            End Select
        Next
        If lProgram IsNot Nothing AndAlso lProgram.IsAlive Then
            mForm.Invoke(New Action(Sub() mForm.Close()))
            lProgram.Join(60000)
        End If
    End Sub

    Private Function Hive(pKey As String) As RegistryKey
        Dim lHives As New Dictionary(Of String, RegistryKey) From {
            {"HKLM", Registry.LocalMachine}, {"HKCU", Registry.CurrentUser}, {"HKU", Registry.Users}}
        Return lHives(pKey.Split("\"c)(0))
    End Function

    Private Function KeyPath(pKey As String) As String
        Return pKey.Substring(pKey.IndexOf("\"c) + 1)
    End Function

    ' A click as the user makes it: buttons through PerformClick, the link and the picture
    ' through the event that a mouse click raises.
    Private Sub Click(pControl As Control)
        If TypeOf pControl Is Button Then
            CType(pControl, Button).PerformClick()
        ElseIf TypeOf pControl Is LinkLabel Then
            Raise(pControl, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(CType(pControl, LinkLabel).Links(0)))
        Else
            Raise(pControl, "OnClick", EventArgs.Empty)
        End If
    End Sub

    Private Sub Raise(pControl As Control, pMethod As String, pArgs As EventArgs)
        pControl.GetType().GetMethod(pMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {pArgs.GetType()}, Nothing).Invoke(pControl, {pArgs})
    End Sub

    ' Waits until the checks have filled the window and no background worker is busy.
    Private Sub WaitIdle()
        Dim lUntil = Date.Now.AddSeconds(60)
        Do
            Thread.Sleep(100)
            If mForm Is Nothing Then mForm = OpenForms().OfType(Of MainForm)().FirstOrDefault()
        Loop Until Date.Now > lUntil OrElse (mForm IsNot Nothing AndAlso mForm.IsHandleCreated AndAlso
            CBool(mForm.Invoke(New Func(Of Boolean)(Function() mForm.Lbl_Windows.Text <> "Windows:" AndAlso
                Not (mForm.BackgroundWorker_Check.IsBusy OrElse mForm.BG_Waiting.IsBusy OrElse mForm.Updateworker.IsBusy)))))
        ' The window settles: what the UI thread does once idle (such as showing a form) is seen too.
        Thread.Sleep(500)
    End Sub

    Private Sub PrintWindow()
        mForm.Invoke(New Action(
            Sub()
                For i = 1 To 11
                    Dim lButton = mForm.Controls.Find("Btn_Row" & i, True)(0)
                    Console.WriteLine(String.Join("|", "row", i, Colour(CType(mForm.Controls.Find("Picture_Row" & i, True)(0), PictureBox).BackgroundImage),
                                                  mForm.Controls.Find("Lbl_Setting_Row" & i, True)(0).Text, lButton.Visible, lButton.Enabled))
                Next
                Console.WriteLine("os|" & mForm.Lbl_Windows.Text)
                Console.WriteLine(String.Join("|", "all", mForm.Btn_All_Corrections.Visible, mForm.Btn_All_Corrections.Enabled))
                Console.WriteLine("waiting|" & If(OpenForms().OfType(Of Waiting)().Any(Function(f) f.Visible), "open", "closed"))
            End Sub))
    End Sub

    ' The dots are plain placeholders in green, yellow and red.
    Private Function Colour(pImage As Image) As String
        Dim lPixel = CType(pImage, Bitmap).GetPixel(pImage.Width \ 2, pImage.Height \ 2)
        Return If(lPixel.G > lPixel.R, "green", If(lPixel.G > lPixel.R \ 2, "yellow", "red"))
    End Function

    Private Function OpenForms() As List(Of Form)
        Do
            Try
                Return Application.OpenForms.Cast(Of Form)().ToList()
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    ' Prints and answers every message box and About box that opens.
    Private Sub AnswerDialogs()
        Do
            Thread.Sleep(100)
            For Each lDialog In OpenForms().Where(Function(f) Not TypeOf f Is MainForm AndAlso Not TypeOf f Is Waiting AndAlso f.Visible AndAlso Not mSeen.Contains(f))
                mSeen.Add(lDialog)
                lDialog.Invoke(New Action(
                    Sub()
                        Console.WriteLine(String.Join("|", "dialog", lDialog.Text, DialogText(lDialog)))
                        lDialog.DialogResult = If(TypeOf lDialog Is About, DialogResult.OK, mAnswer)
                    End Sub))
            Next
        Loop
    End Sub

    ' The About box shows its text in labels; Mono's message box keeps its text in a field.
    Private Function DialogText(pDialog As Form) As String
        If TypeOf pDialog Is About Then Return String.Join(" ", pDialog.Controls.OfType(Of Label)().Select(Function(l) l.Text))
        Return String.Join(" ", pDialog.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
            Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(pDialog)))).Replace(vbCr, " ").Replace(vbLf, " ")
    End Function
End Module
