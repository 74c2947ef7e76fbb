Imports System.ComponentModel
Imports DordeTro.Check
Imports DordeTro.Changes
Imports DordeTro.UpdateCheck
Imports System.IO
Imports System.Text
Imports System.Threading

''' <summary>
''' Runs a fixed set of Windows configuration checks, shows each result as one of eleven rows, and
''' offers buttons that apply the recommended setting. MainForm_Load checks the OS and the server
''' environment. It then starts BackgroundWorker_Check, whose Check_* calls leave their results in
''' shared gv* variables. BackgroundWorker_Check_RunWorkerCompleted reads those variables on the UI
''' thread and sets each row's dot, label, tooltip and button. The row buttons call the matching
''' Change_* routine, either one at a time or in sequence through Btn_All_Corrections, while
''' BG_Waiting shows the waiting form. The update link downloads a replacement executable and a
''' batch file that swaps it in, and WriteLog writes a debug log guarded by a shared lock.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' The single waiting form that BG_Waiting shows and hides, reused for every wait instead of
    ''' being recreated.
    ''' </summary>
    Dim lWaiting As New DordeTro.Waiting
    ''' <summary>
    ''' Shared so that every caller of the Shared WriteLog, whether on the UI thread or a worker
    ''' thread, locks on the same object.
    ''' </summary>
    Shared lLogLock As New Object
    ''' <summary>
    ''' One ToolTip serves all info pictures, and each SetToolTip call replaces the text for just
    ''' that control.
    ''' </summary>
    Public lTooltip As New ToolTip

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Sicherheitsprotokoll festlegen:
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        ' Must be assigned before the first WriteLog, because WriteLog only writes when this
        ' argument string contains "debug".
        gvArgumente = Command()
        ' Passing False writes the line as it is, without the date, time and status columns, so
        ' these two lines form a plain header in the log.
        WriteLog("JALNEDOR Windows Check Version " & Application.ProductVersion, False)
        WriteLog("-------------------------------------------------------", False)

        'Programmbeschriftung erstellen
        Lbl_Programm2.Text = "V " & Application.ProductVersion

        'OS prüfen
        gvOS = getOs(".")
        ' Each version token is wrapped in spaces, so only a whole word matches. For example,
        ' "Microsoft Windows 10 Pro" contains " 10 " and passes, while "Windows Server 2012 R2"
        ' matches none of the six tokens and the program stops. All six InStr results must be zero
        ' to reject the OS.
        If InStr(1, gvOS, " 10 ", vbTextCompare) = 0 And InStr(1, gvOS, " 11 ", vbTextCompare) = 0 And
            InStr(1, gvOS, " 2016 ", vbTextCompare) = 0 And InStr(1, gvOS, " 2019 ", vbTextCompare) = 0 And
            InStr(1, gvOS, " 2022 ", vbTextCompare) = 0 And InStr(1, gvOS, " 2025 ", vbTextCompare) = 0 Then
            ' The End that follows stops the process at once, so FormClosing never runs and no
            ' closing lines or restart prompt appear.
            MsgBox("Dieses Tool ist nur mit folgenden Windowsversionen nutzbar:" & vbCr & vbCr &
                   "Windows 10" & vbCr &
                   "Windows 11" & vbCr &
                   "Server 2016" & vbCr &
                   "Server 2019" & vbCr &
                   "Server 2022" & vbCr &
                   "Server 2025" & vbCr & vbCr &
                   "Das Programm wird jetzt beendet!",
                   MsgBoxStyle.MsgBoxSetForeground, "falsches OS")
            End
        End If


        'Check_Bits() Läd am Anfang die Variable gvBits = Systembits
        Check_Bits()
        'Check_CFServerRoot() Läd am Anfang die Variabln gvServer und gvShare mit Werten
        Check_CFServerRoot()

        ' A "???" in either value counts as no server environment found, and the program exits
        ' before any worker is started.
        If gvServer = "???" Or gvShare = "???" Then
            MessageBox.Show("Es wurde keine Serverumgebung der Programme von QuaroZo erkannt. " &
                            "Bitte installieren Sie diese zuerst und führen dieses Programm erneut aus.",
                            "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            WriteLog("MainForm_Load: Keine JALNEDOR-Serverumgebung -> Programm wird beendet!", True)
            WriteLog("MainForm_Load: <-", True)
            End
        End If

        'Ausgeben, wenn es ein Server ist
        If gvServer = Environ("COMPUTERNAME") Then
            ' Only when the server name equals this computer's name is the machine treated as the
            ' server, and only then is GetLocalFolderFromShare called.
            gvIsCFServer = True
            GetLocalFolderFromShare()
        Else
            gvIsCFServer = False
        End If
        WriteLog("MainForm_Load: gvIsCFServer = " & gvIsCFServer, True)

        ' The window stays semi-transparent while the checks run, and the completion handler sets
        ' it back to 1, so a faded window means results are not in yet.
        Me.Opacity = 0.75

        'Tooltip einstellen
        lTooltip.AutoPopDelay = 10000
        ' The tooltip waits 500 ms before it first appears and stays for 10 seconds, and
        ' ShowAlways lets it appear even when the form is not the active window.
        lTooltip.InitialDelay = 500
        lTooltip.ReshowDelay = 500
        lTooltip.ShowAlways = True

        'BackgroundWorker starten
        WriteLog("MainForm_Load: Starting the BackgroundWorker...", True)
        ' Both workers are started only after all setup is done. Load returns right away, so the
        ' form appears while the checks are still running.
        WriteLog("MainForm_Load: <-", True)
        ' The check worker must not touch controls. Its results reach the UI only through the gv*
        ' variables that its completion handler reads.
        BackgroundWorker_Check.RunWorkerAsync()
        ' Runs alongside the check worker and keeps the waiting form up until the completion
        ' handler calls CancelAsync.
        BG_Waiting.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and only fills global variables. Every control update is left
    ''' to BackgroundWorker_Check_RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker_Check_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
            Handles BackgroundWorker_Check.DoWork
        WriteLog("BackgroundWorker_Check_DoWork: ->", True)

        gvDomaene = DomPruef()
        gvDomName = DomName()
        Check_DomainCtrl()
        Check_Virtual()
        Check_IPv6()
        Check_Hiberfil()
        Check_Energyplan()
        Check_Energysafer()
        Check_OfflineFiles()
        Check_TrustedSites()
        Check_UnsecureApps()
        Check_Printer()
        Check_WindowsUpdates()
        Check_Defender()
        Check_WordInstall()
        ' Check_WordTrustCenter runs only if gvPathToWinword is non-empty when this line is
        ' reached, so Check_WordInstall has to stay before this test.
        If gvPathToWinword <> "" Then
            Check_WordTrustCenter()
        End If

        WriteLog("BackgroundWorker_Check_DoWork: <-", True)
    End Sub

    ''' <summary>
    ''' For a worker started from the UI thread, this handler runs on the UI thread, which is why it
    ''' can write to controls. Each row follows the same pattern: choose a dot image, a label and a
    ''' tooltip, and for rows that need action show the row button and raise CountCorrections.
    ''' </summary>
    Private Sub BackgroundWorker_Check_RunWorkerCompleted(ByVal sender As System.Object,
            ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
            Handles BackgroundWorker_Check.RunWorkerCompleted
        'Sobald die Prüfungen erfolgt werden die Labels und das Icon befüllt
        WriteLog("BackgroundWorker_Check_RunWorkerCompleted: ->", True)

        ' Counts the rows whose correction button was made visible. Rows marked yellow or red
        ' without a button are not counted.
        Dim CountCorrections As Integer = 0

        Me.Opacity = 1

        'Windowsversion anzeigen
        Lbl_Windows.Text = gvOS & ", " & gvBits & " Bit"

        'Domänenname bzw AD-Name anzeigen
        If gvDomaene Then
            ' Builds the label in steps. For a domain member on a virtual machine the text ends up
            ' as, for example, "<OS>, 64 Bit, Domäne = <name>, virtueller PC".
            Lbl_Windows.Text = Lbl_Windows.Text & ", " & "Domäne = " & gvDomName
        Else
            Lbl_Windows.Text = Lbl_Windows.Text & ", " & "Arbeitsgruppe = " & gvDomName
        End If

        'gvIspcVirtual anzeigen
        If gvIsPcVirtual Then
            Lbl_Windows.Text = Lbl_Windows.Text & ", " & "virtueller PC"
        Else
            Lbl_Windows.Text = Lbl_Windows.Text & ", " & "physikalischer PC"
        End If

        'Row1 - IPv6
        If gvIPv6 = "255" Then
            'IPv6 ist komplett deaktiviert -> grüner Punkt
            Picture_Row1.BackgroundImage = My.Resources.green_dot_50
            'Label auf "Deaktiviert" setzen und ToolTipText eingeben
            Lbl_Setting_Row1.Text = "Deaktiviert"
            ' gvIPv6 is compared against "255", "32", "0", "###" and "-1". Any other value matches
            ' no branch, so row 1 keeps its designer defaults and its button stays hidden.
            lTooltip.SetToolTip(Picture_Info_Row1, "IPv6 ist an diesem PC deaktiviert. Es besteht kein Handlungsbedarf.")
        ElseIf gvIPv6 = "32" Then
            ' With "32", a domain controller is shown green with no action, while any other
            ' machine is shown yellow and given a button.
            If gvIsDomainCtrl = True Then
                'IP4 vor IP6 -> grüner Punkt
                Picture_Row1.BackgroundImage = My.Resources.green_dot_50
                'Label setzen und ToolTipText eingeben
                Lbl_Setting_Row1.Text = "IPv4 vor IPv6"
                lTooltip.SetToolTip(Picture_Info_Row1, "Das Protokoll IPv4 wird an diesem PC vor dem IPv6 bevorzugt." &
                                    " Da dies der Domaincontroller ist, darf das IPv6 auch nicht deaktiviert werden." &
                                    " Es besteht kein Handlungsbedarf.")
            Else
                'IP4 vor IP6 -> Gelber Punkt
                Picture_Row1.BackgroundImage = My.Resources.yellow_dot_50
                'Label setzen und ToolTipText eingeben
                Lbl_Setting_Row1.Text = "IPv4 vor IPv6"
                lTooltip.SetToolTip(Picture_Info_Row1, "Das Protokoll IPv4 wird an diesem PC vor dem IPv6 bevorzugt." &
                                    " Es ist nicht zwingend erforderlich, das IPv6 zu deaktivieren.")
                Btn_Row1.Visible = True
                CountCorrections += 1
            End If
        ElseIf gvIPv6 = "0" Or gvIPv6 = "###" Then
            ' "0" and "###" are treated the same way, as IPv6 enabled. Only the tooltip wording
            ' differs between a domain controller and other machines.
            If gvIsDomainCtrl = True Then
                'IP6 ist aktiv -> roter Punkt. Empfehlung: IP4 vor IP6
                Picture_Row1.BackgroundImage = My.Resources.red_dot_50
                'Label setzen und ToolTipText eingeben
                Lbl_Setting_Row1.Text = "Aktiviert"
                lTooltip.SetToolTip(Picture_Info_Row1, "IPv6 ist an diesem PC aktiviert. Da dies der Domänencontroller ist, " &
                                    "empfehlen wir, IPv4 vor IPv6 zu aktivieren.")
                Btn_Row1.Visible = True
                CountCorrections += 1
            Else
                'IP6 ist aktiv -> roter Punkt. Empfehlung: IP6 deaktivieren
                Picture_Row1.BackgroundImage = My.Resources.red_dot_50
                'Label setzen und ToolTipText eingeben
                Lbl_Setting_Row1.Text = "Aktiviert"
                lTooltip.SetToolTip(Picture_Info_Row1, "IPv6 ist an diesem PC aktiviert. Wir empfehlen, dies zu deaktivieren.")
                Btn_Row1.Visible = True
                CountCorrections += 1
            End If

        ElseIf gvIPv6 = "-1" Then
            'IPv6 nicht möglich -> grüner Punkt. Empfehlung: keine
            Picture_Row1.BackgroundImage = My.Resources.green_dot_50
            'Label setzen und ToolTipText eingeben
            Lbl_Setting_Row1.Text = "IPv6 nicht möglich"
            lTooltip.SetToolTip(Picture_Info_Row1, "IPv6 ist an diesem PC nicht möglich.")
        End If

        'Row2 - virtuelle Auslagerungsdatei
        If Check_PageFile() = False Then
            ' Check_PageFile is called here on the UI thread, not in the worker, so the form is
            ' busy until it returns.
            Picture_Row2.BackgroundImage = My.Resources.red_dot_50
            Lbl_Setting_Row2.Text = "keine Auslagerungsdatei"
            lTooltip.SetToolTip(Picture_Info_Row2, "Dieser PC besitzt derzeit keine Auslagerungsdatei." &
                                " Wir empfehlen eine Auslagerungsdatei mit einer festen Größe von mind. 8 GB")
            Btn_Row2.Visible = True
            CountCorrections += 1
        Else
            ' CheckPageFileSize is only asked when a page file exists. Of its six recognised
            ' results only "ok" is green, and any other string matches no branch and leaves row 2
            ' unchanged.
            Dim lPageFileResult As String = CheckPageFileSize()
            If lPageFileResult = "automatisch" Then
                'Auslagerungsdatei nicht korrekt eingestellt -> roter Punkt
                Picture_Row2.BackgroundImage = My.Resources.red_dot_50
                Lbl_Setting_Row2.Text = "alle Laufwerke automatisch"
                lTooltip.SetToolTip(Picture_Info_Row2, "Die Auslagerungsgröße für alle Laufwerke wird automatisch verwaltet." &
                                    " Wir empfehlen eine Auslagerungsdatei mit einer festen Größe von mind. 8 GB")
                Btn_Row2.Visible = True
                CountCorrections += 1
            ElseIf lPageFileResult = "systemverwaltet" Then
                'Auslagerungsdatei nicht korrekt eingestellt -> roter Punkt
                Picture_Row2.BackgroundImage = My.Resources.red_dot_50
                Lbl_Setting_Row2.Text = "alle Laufwerke systemverwaltet"
                lTooltip.SetToolTip(Picture_Info_Row2, "Die Auslagerungsgröße wird vom System verwaltet. Wir empfehlen eine" &
                                    " Auslagerungsdatei mit einer festen Größe von mind. 8 GB")
                Btn_Row2.Visible = True
                CountCorrections += 1
            ElseIf lPageFileResult = "klein" Then
                'Auslagerungsdatei zu klein -> gelber Punkt
                Picture_Row2.BackgroundImage = My.Resources.yellow_dot_50
                Lbl_Setting_Row2.Text = "zu klein"
                lTooltip.SetToolTip(Picture_Info_Row2, "Die Auslagerungsgröße hat eine feste Größe, ist aber zu gering." &
                                    " Wir empfehlen eine Auslagerungsdatei mit einer festen Größe von mind. 8 GB")
                Btn_Row2.Visible = True
                CountCorrections += 1
            ElseIf lPageFileResult = "ok" Then
                'Auslagerungsdatei korrekt laut Empfehlung eingestellt -> grüner Punkt
                Picture_Row2.BackgroundImage = My.Resources.green_dot_50
                Lbl_Setting_Row2.Text = "Optimal"
                lTooltip.SetToolTip(Picture_Info_Row2, "Die Auslagerungsgröße hat eine feste Größe. Es besteht kein Handlungsbedarf.")
            ElseIf lPageFileResult = "Größe" Then
                'Anfangs- und Maximalgröße unterschiedlich -> gelber Punkt
                Picture_Row2.BackgroundImage = My.Resources.yellow_dot_50
                Lbl_Setting_Row2.Text = "Anfangs- und Maximalgröße sind unterschiedlich"
                lTooltip.SetToolTip(Picture_Info_Row2, "Die Auslagerungsgröße ist unterschiedlich." &
                                    " Wir empfehlen eine Auslagerungsdatei mit einer festen Größe von mind. 8 GB")
                Btn_Row2.Visible = True
                CountCorrections += 1
            ElseIf lPageFileResult = "-1" Then
                'Fehler bei der Ermittlung -> roter Punkt
                Picture_Row2.BackgroundImage = My.Resources.red_dot_50
                Lbl_Setting_Row2.Text = "Fehler bei der Ermittlung"
                lTooltip.SetToolTip(Picture_Info_Row2, "Es ist ein Fehler bei der Ermittlung aufgetreten." &
                                    " Wir empfehlen eine Auslagerungsdatei mit einer festen Größe von mind. 8 GB")
                Btn_Row2.Visible = True
                CountCorrections += 1
            End If
        End If

        'Row3 - Ruhezustand
        If gvHiberfil = False Then
            ' gvHiberfil True means hibernation is on, which shows red with a button.
            Picture_Row3.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row3.Text = "Deaktiviert"
            lTooltip.SetToolTip(Picture_Info_Row3, "Der Ruhezustand ist deaktiviert. Es besteht kein Handlungsbedarf.")
        Else
            Picture_Row3.BackgroundImage = My.Resources.red_dot_50
            Lbl_Setting_Row3.Text = "Aktiviert"
            lTooltip.SetToolTip(Picture_Info_Row3, "Wir empfehlen den Ruhezustand zu deaktivieren.")
            Btn_Row3.Visible = True
            CountCorrections += 1
        End If

        'Row4 - Energiespareinstellung AC
        If gvEnergyHighPowerPlanID = gvActiveEnergyplanID Then
            ' Green only when the active plan's ID equals the high-performance plan's ID.
            ' Otherwise the minimum processor value decides between red and yellow.
            Picture_Row4.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row4.Text = "Höchstleistung"
            lTooltip.SetToolTip(Picture_Info_Row4, "Die Prozessorleistung steht auf Höchstleistung. Es besteht kein Handlungsbedarf.")
        Else
            ' If no minimum processor value is available, the row shows red but no button is
            ' offered and the row is not counted.
            If gvMinimalPowerAC = "" Then
                Picture_Row4.BackgroundImage = My.Resources.red_dot_50
                Lbl_Setting_Row4.Text = "nicht ermittelbar"
                lTooltip.SetToolTip(Picture_Info_Row4, "Wir empfehlen den PC auf Höchstleistung bzw. die min. Prozessorlstg. auf 100% stellen")
            Else
                Picture_Row4.BackgroundImage = My.Resources.yellow_dot_50
                ' For example, a gvMinimalPowerAC of "5" gives the label "min. Prozessorlstg.
                ' nicht OK = 5%".
                Lbl_Setting_Row4.Text = "min. Prozessorlstg. nicht OK = " & gvMinimalPowerAC & "%"
                lTooltip.SetToolTip(Picture_Info_Row4, "Wir empfehlen den PC auf Höchstleistung bzw. die min. Prozessorlstg. auf 100% stellen")
                Btn_Row4.Visible = True
                CountCorrections += 1
            End If
        End If

        'Row5 - Energiespareinstellung AC - Ruhezustand
        If gvRuhezustandNach = "0" Or gvRuhezustandNach = "" Then
            ' Both "0" and an empty value count as sleep disabled. Otherwise, for example, "1800"
            ' gives "nach 1800 Sek. aktiviert".
            Picture_Row5.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row5.Text = "Deaktiviert"
            lTooltip.SetToolTip(Picture_Info_Row5, "Der Energiesparmodus ist deaktiviert. Es besteht kein Handlungsbedarf.")
        Else
            Picture_Row5.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row5.Text = "nach " & gvRuhezustandNach & " Sek. aktiviert"
            lTooltip.SetToolTip(Picture_Info_Row5, "Wir empfehlen den Energiesparmodus zu deaktivieren")
            Btn_Row5.Visible = True
            CountCorrections += 1
        End If

        'Row6 - Offlinedateien
        If gvOfflineFilesActive Then
            ' Active offline files are the only red case here, and it gets a button.
            Picture_Row6.BackgroundImage = My.Resources.red_dot_50
            Lbl_Setting_Row6.Text = "Aktiviert"
            lTooltip.SetToolTip(Picture_Info_Row6, "Wir empfehlen, die Offlinedateien zu deaktivieren.")
            Btn_Row6.Visible = True
            CountCorrections += 1
        Else
            Picture_Row6.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row6.Text = "Deaktiviert"
            lTooltip.SetToolTip(Picture_Info_Row6, "Die Offlinedateien sind schon deaktiviert. Es besteht kein Handlungsbedarf.")
        End If

        'Row7 - Internetoptionen - vertrauenswürdige & unsichere Sites
        If gvUnsecureAppsAllowed = True And gvTrustedSitesOK = True Then
            ' The two flags give four combinations. Both True is green, exactly one False is
            ' yellow naming the failing part, and both False falls to the red Else.
            Picture_Row7.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row7.Text = "korrekt eingestellt"
            lTooltip.SetToolTip(Picture_Info_Row7, "Die empfohlenen Einstellungen sind korrekt gesetzt. Es besteht kein Handlungsbedarf.")
        ElseIf gvUnsecureAppsAllowed = False And gvTrustedSitesOK = True Then
            ' In both yellow cases and the red case, the same Btn_Row7 is shown, and
            ' Change_Internetsettings is expected to deal with both parts.
            Picture_Row7.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row7.Text = "unsichere Seiten nicht korrekt"
            lTooltip.SetToolTip(Picture_Info_Row7, "Wir empfehlen, die unsicheren Anwendungen beim Ausführen zuzulassen.")
            Btn_Row7.Visible = True
            CountCorrections += 1
        ElseIf gvUnsecureAppsAllowed = True And gvTrustedSitesOK = False Then
            Picture_Row7.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row7.Text = "vertrauenswürdige Seiten nicht korrekt"
            lTooltip.SetToolTip(Picture_Info_Row7, "Wir empfehlen, die Serveradresse als vertrauenswürdige Seite hinzuzufügen.")
            Btn_Row7.Visible = True
            CountCorrections += 1
        Else
            Picture_Row7.BackgroundImage = My.Resources.red_dot_50
            Lbl_Setting_Row7.Text = "unsichere und vertrauenswürdigen Seiten nicht korrekt"
            lTooltip.SetToolTip(Picture_Info_Row7, "Wir empfehlen, die unsicheren Anwendungen beim Ausführen zuzulassen und " &
                                "die Serveradresse als vertrauenswürdige Seite hinzuzufügen.")
            Btn_Row7.Visible = True
            CountCorrections += 1
        End If

        'Row8 - Standarddrucker
        If gvPrintersettingOK = True Then
            ' gvPrintersettingOK True means Windows does not manage the default printer, which is
            ' the desired state.
            Picture_Row8.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row8.Text = "wird nicht von Windows verwaltet"
            lTooltip.SetToolTip(Picture_Info_Row8, "Der Standarddrucker wird nicht von Windows verwaltet. Es besteht kein Handlungsbedarf.")
        Else
            Picture_Row8.BackgroundImage = My.Resources.red_dot_50
            Lbl_Setting_Row8.Text = "wird von Windows verwaltet"
            lTooltip.SetToolTip(Picture_Info_Row8, "Der Standarddrucker wird von Windows verwaltet. Wir empfehlen, diese Funktion zu deaktivieren.")
            Btn_Row8.Visible = True
            CountCorrections += 1
        End If

        'Row9 - Windowsupdates
        If gvWinUpdatesOK = True Then
            ' gvWinUpdatesOK True means updates are not shared with other PCs on the local
            ' network.
            Picture_Row9.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row9.Text = "Deaktiviert"
            lTooltip.SetToolTip(Picture_Info_Row9, "Windows übermittelt keine Updates an andere PC " &
                                "im lokalen Netzwerk. Es besteht kein Handlungsbedarf.")
        Else
            Picture_Row9.BackgroundImage = My.Resources.red_dot_50
            Lbl_Setting_Row9.Text = "Aktiviert"
            lTooltip.SetToolTip(Picture_Info_Row9, "Windows übermittelt Updates an andere PC im lokalen Netzwerk. " &
                                "Wir empfehlen dieses Verhalten zu deaktivieren.")
            Btn_Row9.Visible = True
            CountCorrections += 1
        End If


        'Row10 - Windows Defender
        If gvDefender = "nicht installiert" Then
            ' The order of the tests matters. The exact "nicht installiert" and "deaktiviert" come
            ' first, then any value containing "Ausnahmen" in any case, then "ok". In the
            ' not-installed, disabled and unknown cases the row is yellow with no button and is
            ' not counted; the tooltip lists the folders to exclude, built from gvServer, gvShare
            ' and gvNetdriveletter.
            Picture_Row10.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row10.Text = "nicht installiert"
            lTooltip.SetToolTip(Picture_Info_Row10, "Windows Defender ist nicht installiert. Stellen Sie ggf. im aktiven " &
                                "Virenscanner die folgenden Verzeichnisausnahmen ein:" & vbCr &
                                "C:\Program Files (x86)\QuaroZo" & vbCr &
                                "C:\Users\Public\QuaroZo" & vbCr &
                                "\\" & gvServer & "\" & gvShare & vbCr &
                                gvNetdriveletter)
        ElseIf gvDefender = "deaktiviert" Then
            Picture_Row10.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row10.Text = "deaktiviert"
            lTooltip.SetToolTip(Picture_Info_Row10, "Windows Defender ist deaktiviert. Stellen Sie ggf. im aktiven " &
                                "Virenscanner die folgenden Verzeichnisausnahmen ein:" & vbCr &
                                "C:\Program Files (x86)\QuaroZo" & vbCr &
                                "C:\Users\Public\QuaroZo" & vbCr &
                                "\\" & gvServer & "\" & gvShare & vbCr &
                                gvNetdriveletter)
        ElseIf InStr(gvDefender, "Ausnahmen", vbTextCompare) > 0 Then
            ' Only this branch offers Btn_Row10, and the label shows gvDefender's own text.
            Picture_Row10.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row10.Text = gvDefender
            lTooltip.SetToolTip(Picture_Info_Row10, "Eine oder mehrere Ausnahmen fehlen im Defender.")
            Btn_Row10.Visible = True
            CountCorrections += 1
        ElseIf gvDefender = "ok" Then
            Picture_Row10.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row10.Text = "aktiviert und Ausnahmen konfiguriert"
            lTooltip.SetToolTip(Picture_Info_Row10, "Der Windows Defender ist aktiviert und alle empfohlenen Ausnahmen sind konfiguriert." &
                                " Es besteht kein Handlungsbedarf.")
        Else
            Picture_Row10.BackgroundImage = My.Resources.yellow_dot_50
            Lbl_Setting_Row10.Text = "nicht ermittelbar"
            lTooltip.SetToolTip(Picture_Info_Row10, "Die Einstellungen sind nicht ermittelbar. Geben Sie ggf. im aktiven " &
                                "Virenscanner die folgenden Verzeichnisausnahmen ein:" & vbCr &
                                "C:\Program Files (x86)\QuaroZo" & vbCr &
                                "C:\Users\Public\QuaroZo" & vbCr &
                                "\\" & gvServer & "\" & gvShare & vbCr &
                                gvNetdriveletter)
        End If

        'Row11 - Word-TrustCenter
        If gvPathToWinword = "" Then
            ' An empty Word path means the trust-center check was skipped in the worker. The row
            ' is green and the Word flags below are not read.
            Picture_Row11.BackgroundImage = My.Resources.green_dot_50
            Lbl_Setting_Row11.Text = "Word/Office ist nicht installiert"
            lTooltip.SetToolTip(Picture_Info_Row11, "Word/Office ist nicht installiert. Es besteht kein Handlungsbedarf.")
        Else
            ' gvWordNetworkFolder is compared only with "1" and "0". Any other value, for example
            ' an empty string, falls through to the final Else and is shown as green "Word ohne
            ' Trust Center".
            If gvWordExceptionOK = True And gvWordNetworkFolder = "1" Then
                If gvWordExceptionWithoutSubfolder = True Then
                    'Ausnahmen sind da, aber ohne Unterordner -> gelber Punkt
                    Picture_Row11.BackgroundImage = My.Resources.yellow_dot_50
                    Lbl_Setting_Row11.Text = "Ausnahmen vorhanden, aber ohne Unterordner"
                    lTooltip.SetToolTip(Picture_Info_Row11, "Die Ausnahmen im Word Trust Center sind vorhanden, aber ohne Unterordner." &
                                        " Wir empfehlen, dies zu korrigieren.")
                    Btn_Row11.Visible = True
                    CountCorrections += 1
                Else
                    'Ausnahmen OK -> grüner Punkt
                    Picture_Row11.BackgroundImage = My.Resources.green_dot_50
                    Lbl_Setting_Row11.Text = "Ausnahmen OK"
                    lTooltip.SetToolTip(Picture_Info_Row11, "Die Ausnahmen im Word Trust Center sind korrekt eingetragen." &
                                        " Es besteht kein Handlungsbedarf.")
                End If

            ElseIf gvWordExceptionOK = True And gvWordNetworkFolder = "0" Then
                If gvWordExceptionWithoutSubfolder = True Then
                    'Ausnahmen ohne Unterordner und Speicherort im Netzwerk ist nicht erlaubt -> gelber Punkt
                    Picture_Row11.BackgroundImage = My.Resources.yellow_dot_50
                    ' The label treats "&" as a mnemonic marker, so "&&" is needed to display a
                    ' single ampersand.
                    Lbl_Setting_Row11.Text = "Speicherorte im Netzwerk nicht zugelassen && Ausnahmen ohne Unterordner"
                    lTooltip.SetToolTip(Picture_Info_Row11, "Die vertrauenswürdigen Speicherorte im Netzwerk sind nicht zugelassen" &
                                        " und die Ausnahmen sind ohne Unterordner eingetragen" & vbCr &
                                        "Wir empfehlen, diese zuzulassen.")
                    Btn_Row11.Visible = True
                    CountCorrections += 1
                Else
                    'Ausnahmen alle vorhanden, nur Speicherort im Netzwerk ist nicht erlaubt -> gelber Punkt
                    Picture_Row11.BackgroundImage = My.Resources.yellow_dot_50
                    Lbl_Setting_Row11.Text = "Speicherorte im Netzwerk sind nicht zugelassen"
                    lTooltip.SetToolTip(Picture_Info_Row11, "Die vertrauenswürdigen Speicherorte im Netzwerk sind nicht zugelassen." & vbCr &
                                        "Wir empfehlen, diese zuzulassen.")
                    Btn_Row11.Visible = True
                    CountCorrections += 1
                End If

            ElseIf gvWordExceptionOK = False And gvWordNetworkFolder = "1" Then
                'Ausnahmen fehlen, aber Speicherort im Netzwerk ist erlaubt -> gelber Punkt
                Picture_Row11.BackgroundImage = My.Resources.yellow_dot_50
                Lbl_Setting_Row11.Text = "Verzeichnisausnahme fehlt"
                lTooltip.SetToolTip(Picture_Info_Row11, "Der Datenserver ist nicht korrekt als Verzeichnisausnahme definiert." & vbCr &
                                    "Wir empfehlen, dies zu konfigurieren.")
                Btn_Row11.Visible = True
                CountCorrections += 1
            ElseIf gvWordExceptionOK = False And gvWordNetworkFolder = "0" Then
                'Ausnahmen und Speicherort fehlen -> roter Punkt
                Picture_Row11.BackgroundImage = My.Resources.red_dot_50
                Lbl_Setting_Row11.Text = "Alle Ausnahmen fehlen"
                lTooltip.SetToolTip(Picture_Info_Row11, "Die vertrauenswürdigen Speicherorte im Netzwerk sind nicht zugelassen" &
                                    " und der Datenserver ist nicht als Verzeichnisausnahme definiert." & vbCr &
                                    "Wir empfehlen, dies zu konfigurieren.")
                Btn_Row11.Visible = True
                CountCorrections += 1
            Else
                'Word ohne Trust Center vorhanden -> grüner Punkt
                Picture_Row11.BackgroundImage = My.Resources.green_dot_50
                Lbl_Setting_Row11.Text = "Word ohne Trust Center"
                lTooltip.SetToolTip(Picture_Info_Row11, "Es ist ein Word/Office ohne TrustCenter vorhanden." &
                                    "Es besteht kein Handlungsbedarf.")
            End If
        End If

        'Button_All anzeigen, wenn mindestens 2 Korrekturen gezählt wurden
        If CountCorrections >= 2 Then
            ' The combined button appears only when at least two rows need correcting. With one,
            ' that row's own button is enough.
            Btn_All_Corrections.Visible = True
        End If

        ' CancelAsync ends the polling loop in BG_Waiting_DoWork, which then hides the waiting
        ' form. Dispose also raises Disposed, whose handler hides it too.
        BG_Waiting.CancelAsync()
        BG_Waiting.Dispose()

        WriteLog("BackgroundWorker_Check_RunWorkerCompleted: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row1 is shown only for gvIPv6 "32" on a machine that is not a domain controller, or for
    ''' "0" or "###".
    ''' </summary>
    Private Sub Btn_Row1_Click(sender As Object, e As EventArgs) Handles Btn_Row1.Click
        WriteLog("Btn_Row1_Click: ->", True)
        WriteLog("Btn_Row1_Click: sender = " & sender.ToString(), True)

        'Button_Row1 - IPv6
        If sender IsNot Btn_All_Corrections Then
            ' When called from Btn_All_Corrections_Click, BG_Waiting is already running there, and
            ' RunWorkerAsync on a busy BackgroundWorker throws InvalidOperationException. That is
            ' why the wrapper is used only for a direct click. Change_IPv6 itself runs
            ' synchronously on the UI thread.
            BG_Waiting.RunWorkerAsync()
            Change_IPv6()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            ' The combined handler passes its own sender, which is how this branch knows not to
            ' start or cancel the waiting worker itself.
            Change_IPv6()
        End If

        WriteLog("Btn_Row1_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row2 is shown for every page-file result except "ok", and also when no page file exists.
    ''' The waiting wrapper follows the same rule as in Btn_Row1_Click.
    ''' </summary>
    Private Sub Btn_Row2_Click(sender As Object, e As EventArgs) Handles Btn_Row2.Click
        WriteLog("Btn_Row2_Click: ->", True)
        WriteLog("Btn_Row2_Click: sender = " & sender.ToString(), True)

        'Button_Row2 - Pagefile
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Pagefile()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Pagefile()
        End If

        WriteLog("Btn_Row2_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Reachable only when gvHiberfil was True. It uses the same direct-click and combined-call
    ''' split as the other row handlers.
    ''' </summary>
    Private Sub Btn_Row3_Click(sender As Object, e As EventArgs) Handles Btn_Row3.Click
        WriteLog("Btn_Row3_Click: ->", True)
        WriteLog("Btn_Row3_Click: sender = " & sender.ToString(), True)

        'Button_Row3 - Ruhezustand
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Hiberfil()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Hiberfil()
        End If

        WriteLog("Btn_Row3_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row4 is shown only in the yellow case, where a minimum processor value was read but the
    ''' high-performance plan is not active.
    ''' </summary>
    Private Sub Btn_Row4_Click(sender As Object, e As EventArgs) Handles Btn_Row4.Click
        WriteLog("Btn_Row4_Click: ->", True)
        WriteLog("Btn_Row4_Click: sender = " & sender.ToString(), True)

        'Button_Row4 - Energyplan
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Energyplan()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Energyplan()
        End If

        WriteLog("Btn_Row4_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row5 is shown whenever the sleep timeout is neither "0" nor empty.
    ''' </summary>
    Private Sub Btn_Row5_Click(sender As Object, e As EventArgs) Handles Btn_Row5.Click
        WriteLog("Btn_Row5_Click: ->", True)
        WriteLog("Btn_Row5_Click: sender = " & sender.ToString(), True)

        'Button_Row5 - Energysafer
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Energysafer()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Energysafer()
        End If

        WriteLog("Btn_Row5_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row6 is shown only when offline files were found active.
    ''' </summary>
    Private Sub Btn_Row6_Click(sender As Object, e As EventArgs) Handles Btn_Row6.Click
        WriteLog("Btn_Row6_Click: ->", True)
        WriteLog("Btn_Row6_Click: sender = " & sender.ToString(), True)

        'Button_Row6 - Offlinedateien
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Offlinefiles()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Offlinefiles()
        End If

        WriteLog("Btn_Row6_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row7 is shown for every combination except both internet-option flags being True, so
    ''' Change_Internetsettings may be called with either or both parts already correct.
    ''' </summary>
    Private Sub Btn_Row7_Click(sender As Object, e As EventArgs) Handles Btn_Row7.Click
        WriteLog("Btn_Row7_Click: ->", True)
        WriteLog("Btn_Row7_Click: sender = " & sender.ToString(), True)

        'Button_Row7 - Internetsettings
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Internetsettings()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Internetsettings()
        End If

        WriteLog("Btn_Row7_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row8 is shown only when gvPrintersettingOK is False.
    ''' </summary>
    Private Sub Btn_Row8_Click(sender As Object, e As EventArgs) Handles Btn_Row8.Click
        WriteLog("Btn_Row8_Click: ->", True)
        WriteLog("Btn_Row8_Click: sender = " & sender.ToString(), True)

        'Button_Row8 - Printing
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Printer()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Printer()
        End If

        WriteLog("Btn_Row8_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row9 is shown only when gvWinUpdatesOK is False.
    ''' </summary>
    Private Sub Btn_Row9_Click(sender As Object, e As EventArgs) Handles Btn_Row9.Click
        WriteLog("Btn_Row9_Click: ->", True)
        WriteLog("Btn_Row9_Click: sender = " & sender.ToString(), True)

        'Button_Row9 - Updates
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Updates()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Updates()
        End If

        WriteLog("Btn_Row9_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row10 is shown only when gvDefender contains "Ausnahmen". The not-installed, disabled
    ''' and unknown states never reach Change_Defender through this form.
    ''' </summary>
    Private Sub Btn_Row10_Click(sender As Object, e As EventArgs) Handles Btn_Row10.Click
        WriteLog("Btn_Row10_Click: ->", True)
        WriteLog("Btn_Row10_Click: sender = " & sender.ToString(), True)

        'Button_Row10 - Windows Defender
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Defender()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Defender()
        End If

        WriteLog("Btn_Row10_Click: <-", True)
    End Sub

    ''' <summary>
    ''' Btn_Row11 is shown in every yellow or red Word branch. The green cases, meaning no Word,
    ''' correct exceptions, or an unrecognised gvWordNetworkFolder value, never reach Change_Word
    ''' here.
    ''' </summary>
    Private Sub Btn_Row11_Click(sender As Object, e As EventArgs) Handles Btn_Row11.Click
        WriteLog("Btn_Row11_Click: ->", True)
        WriteLog("Btn_Row11_Click: sender = " & sender.ToString(), True)

        'Button_Row11 - Word/Office TrustCenter
        If sender IsNot Btn_All_Corrections Then
            BG_Waiting.RunWorkerAsync()
            Change_Word()
            BG_Waiting.CancelAsync()
            BG_Waiting.Dispose()
        Else
            Change_Word()
        End If

        WriteLog("Btn_Row11_Click: <-", True)
    End Sub

    ''' <summary>
    ''' The handler never sets e.Cancel, so the form closes whatever the user answers. The restart
    ''' question only decides whether a reboot is started on the way out.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        WriteLog("MainForm_FormClosing: ->", True)
        WriteLog("MainForm_FormClosing: Restart required = " & gvRestartRequired.ToString(), True)
        If gvRestartRequired = True Then

            Dim lRestartQuestion As String
            lRestartQuestion = MessageBox.Show("Der PC muss neu gestartet werden, damit die Änderungen wirksam werden." & vbCr &
                                               "Soll der Neustart jetzt erfolgen?", "Frage", MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question)
            WriteLog("MainForm_FormClosing: Restartquestion = " & lRestartQuestion, True)

            If lRestartQuestion = DialogResult.Yes Then
                ' shutdown -r -f -t 0 restarts at once (-t 0) and forces running applications to
                ' close (-f). It is launched through cmd /C so that this process does not wait for
                ' it.
                System.Diagnostics.Process.Start(Environ("windir") & "\System32\cmd.exe", "/C shutdown -r -f -t 0")
            End If
        End If
        WriteLog("MainForm_FormClosing: JALNEDOR Windows Check closed", True)
        WriteLog("############################################", False)
        WriteLog("", False)
    End Sub

    ''' <summary>
    ''' BG_Waiting is started once here for the whole run. Each row handler is then called with this
    ''' button as sender, so they skip their own waiting wrapper. Rows run in order 1 to 11,
    ''' synchronously on the UI thread, and only those whose button is both visible and enabled.
    ''' </summary>
    Private Sub Btn_All_Corrections_Click(sender As Object, e As EventArgs) Handles Btn_All_Corrections.Click
        WriteLog("Btn_All_Corrections_Click: ->", True)
        BG_Waiting.RunWorkerAsync()
        If Btn_Row1.Visible = True And Btn_Row1.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row1_Click", True)
            Btn_Row1_Click(sender, e)
        End If
        If Btn_Row2.Visible = True And Btn_Row2.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row2_Click", True)
            Btn_Row2_Click(sender, e)
        End If
        If Btn_Row3.Visible = True And Btn_Row3.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row3_Click", True)
            Btn_Row3_Click(sender, e)
        End If
        If Btn_Row4.Visible = True And Btn_Row4.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row4_Click", True)
            Btn_Row4_Click(sender, e)
        End If
        If Btn_Row5.Visible = True And Btn_Row5.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row5_Click", True)
            Btn_Row5_Click(sender, e)
        End If
        If Btn_Row6.Visible = True And Btn_Row6.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row6_Click", True)
            Btn_Row6_Click(sender, e)
        End If
        If Btn_Row7.Visible = True And Btn_Row7.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row7_Click", True)
            Btn_Row7_Click(sender, e)
        End If
        If Btn_Row8.Visible = True And Btn_Row8.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row8_Click", True)
            Btn_Row8_Click(sender, e)
        End If
        If Btn_Row9.Visible = True And Btn_Row9.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row9_Click", True)
            Btn_Row9_Click(sender, e)
        End If
        If Btn_Row10.Visible = True And Btn_Row10.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row10_Click", True)
            Btn_Row10_Click(sender, e)
        End If
        If Btn_Row11.Visible = True And Btn_Row11.Enabled = True Then
            WriteLog("Btn_All_Corrections_Click: Starting Btn_Row11_Click", True)
            Btn_Row11_Click(sender, e)
        End If
        ' Disabled after one run, so the whole set of corrections cannot be applied a second time
        ' from this button.
        Btn_All_Corrections.Enabled = False
        BG_Waiting.CancelAsync()
        BG_Waiting.Dispose()
        WriteLog("Btn_All_Corrections_Click: <-", True)
    End Sub

    Private Sub Link_Update_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_Update.LinkClicked
        WriteLog("Link_Update_LinkClicked: ->", True)

        Dim lAktVersion As String = Application.ProductVersion

        Dim lSite As String = "https://updates.example/Abfrage_AR_Tools_POST.php"
        ' The request body the update endpoint receives with the POST.
        Dim lVar As String = "var=DordeTro"
        Dim lErgebnis As String
        Dim lErneuterVersuch As Integer
        lErneuterVersuch = 0

        ' Allows exactly one retry. The four failure cases are an error text, a "no entries" text,
        ' an empty reply, and a reply containing "Zugriff verweigert", and they share one flag.
        ' For example, a connection error followed by an empty reply ends the method with an error
        ' message. Any other reply leaves the loop as a valid result. There is no delay between
        ' attempts.
        Do
            'Onlineabfrage um die Versionsnumer zu erfahren erfolgen
            lErgebnis = MySQL_Zugriff(lSite, "POST", lVar)
            WriteLog("Link_Update_LinkClicked: Check_Update = " & lErgebnis, True)
            If lErgebnis = "Verbindungsfehler" Then
                If lErneuterVersuch = 0 Then
                    lErneuterVersuch = 1
                Else
                    MessageBox.Show("Verbindungsfehler bei Updateprüfung", "Fehler", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                    WriteLog("Link_Update_LinkClicked: <-", True)
                    Exit Sub
                End If
            ElseIf lErgebnis = "Keine passenden Einträge vorhanden." Then
                If lErneuterVersuch = 0 Then
                    lErneuterVersuch = 1
                Else
                    MessageBox.Show("Programm wurde NICHT in der JALNEDOR-Datenbank gefunden", "Fehler", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                    WriteLog("Link_Update_LinkClicked: <-", True)
                    Exit Sub
                End If
            ElseIf lErgebnis = "" Then
                If lErneuterVersuch = 0 Then
                    lErneuterVersuch = 1
                Else
                    MessageBox.Show("Verbindungsfehler bei Updateprüfung", "Fehler", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                    WriteLog("Link_Update_LinkClicked: <-", True)
                    Exit Sub
                End If
            ElseIf InStr(lErgebnis, "Zugriff verweigert", vbTextCompare) > 0 Then
                If lErneuterVersuch = 0 Then
                    lErneuterVersuch = 1
                Else
                    MessageBox.Show("Verbindungsfehler bei Updateprüfung", "Fehler", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                    WriteLog("Link_Update_LinkClicked: <-", True)
                    Exit Sub
                End If
            Else
                Exit Do
            End If
        Loop

        WriteLog("Link_Update_LinkClicked: Call SplittenUpdateCheck", True)
        ' The version comparison below and the download worker read gvsql_version and gvsql_dl_dv
        ' after this call.
        SplittenUpdateCheck(lErgebnis, 0, 1, 2, 3)

        ' Compare_Version returning False is handled as no update; only True leads to the download
        ' question.
        If Compare_Version(gvsql_version, lAktVersion) = False Then
            WriteLog("Link_Update_LinkClicked: kein Update verfügbar", True)
            MessageBox.Show("Kein Update verfügbar...", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            WriteLog("Link_Update_LinkClicked: Update verfügbar!!!", True)

            Dim lUpdateQuestion As String = ""
            lUpdateQuestion = MessageBox.Show("Es ist ein Update verfügbar!" & vbCr & vbCr &
                                              "Soll das Update heruntergeladen werden?", "Frage", MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question)
            WriteLog("Link_Update_LinkClicked: lUpdateQuestion = " & lUpdateQuestion.ToString(), True)
            If lUpdateQuestion = DialogResult.Yes Then

                'Updateprozess starten
                Me.Enabled = False
                ' The form stays disabled while the download runs. Updateworker_RunWorkerCompleted
                ' enables it again if the worker ends without closing the application, for example
                ' after a caught exception.
                Updateworker.WorkerSupportsCancellation = True
                Updateworker.RunWorkerAsync()
            End If
        End If

        WriteLog("Link_Update_LinkClicked: <-", True)
    End Sub

    Private Sub Updateworker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Updateworker.DoWork
        WriteLog("Updateworker_DoWork: ->", True)

        ' The download source comes from the parsed update reply, and the file goes to the user's
        ' TEMP folder under the fixed name that the batch file later copies from.
        Dim FileURLUpd As String = gvsql_dl_dv
        Dim FileDestinationUpd As String = Environ("TEMP") & "\" & "DordeTro.exe"

        Try
            'Download the File
            WriteLog("Updateworker_DoWork: Download the File...", True)
            Dim t As Threading.Thread
            Using client As New Net.WebClient()
                ' DownloadFile blocks this worker thread until the whole file is written or an
                ' exception is thrown. Any failure lands in the Catch below.
                client.DownloadFile(FileURLUpd, FileDestinationUpd)
            End Using

            'batch-file creating
            WriteLog("Updateworker_DoWork: Writing the Batchfile...", True)
            ' File.Create overwrites an existing updater batch, and the text is written in code
            ' page 850 rather than the default UTF-8.
            Using lBatchWriter As StreamWriter = New StreamWriter(File.Create(Environ("TEMP") & "\DordeTroUpdater.bat", 1),
                Encoding.GetEncoding(850))
                lBatchWriter.WriteLine("@echo off")
                lBatchWriter.WriteLine("echo QuaroZo DordeTro wird nun gleich auf die neue Version gebracht...")
                ' The first pause gives this application time to close after the Invoke below.
                ' taskkill /F then ends any instance still running, because a running executable
                ' cannot be overwritten.
                lBatchWriter.WriteLine("timeout /T 10")

                lBatchWriter.WriteLine("taskkill /IM " & Chr(34) & "DordeTro.exe" & Chr(34) & " /F")
                lBatchWriter.WriteLine("cls")
                lBatchWriter.WriteLine("echo Laufender Prozess wurden beendet, die neue Datei wird nun entpackt...")
                lBatchWriter.WriteLine("timeout /T 4")
                ' cd without /d does not change drives, so the batch switches to C: first. The cd
                ' into TEMP only takes effect when TEMP is on that drive.
                lBatchWriter.WriteLine("c:")

                lBatchWriter.WriteLine("cd " & Environ("TEMP"))
                ' Copies the downloaded file over the executable in the application's startup
                ' folder, with the quotes keeping paths that contain spaces intact.
                lBatchWriter.WriteLine("copy /Y DordeTro.exe " & Chr(34) & Application.StartupPath & "\DordeTro.exe" &
                                        Chr(34))

                ' The empty quoted pair is start's window title. Without it, start would take the
                ' quoted program path as the title.
                lBatchWriter.WriteLine("start " & Chr(34) & Chr(34) & " " & Chr(34) & Application.StartupPath & "\DordeTro.exe" & Chr(34))

                lBatchWriter.WriteLine("rem Pause")
            End Using

            'Starte Update-Prozess
            WriteLog("Updateworker_DoWork: Starting the SelfUpdate...", True)
            ' The batch is started from a separate, non-background thread that waits for it to
            ' exit. The process keeps this thread alive until the batch's forced taskkill ends it
            ' or the batch finishes.
            t = New Threading.Thread(AddressOf Start_DordeTro_Update)
            t.Start()

            'Programm beenden
            WriteLog("Updateworker_DoWork: <-", True)
            ' DoWork runs off the UI thread, so Close has to be marshalled with Invoke. Closing
            ' also raises FormClosing, so the restart question can still appear.
            Invoke(Sub() Close())
        Catch ex As Exception
            ' Errors are shown from the worker thread and logged with status "Error". The
            ' completion handler then enables the form again.
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteLog("Updateworker_DoWork: " & ex.Message, True, "Error")
            WriteLog("Updateworker_DoWork: <-", True)
        End Try
    End Sub

    Private Sub Updateworker_RunWorkerCompleted(ByVal sender As System.Object,
            ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
            Handles Updateworker.RunWorkerCompleted
        WriteLog("Updateworker_RunWorkerCompleted: ->", True)
        Me.Enabled = True
        WriteLog("Updateworker_RunWorkerCompleted: <-", True)

    End Sub
    Private Sub Start_DordeTro_Update()
        WriteLog("Start_DordeTro_Update: ->", True)
        WriteLog("Start_DordeTro_Update: Starting DordeTroUpdater.bat", True)
        Dim lUpdater As System.Diagnostics.Process
        ' Runs the batch written by Updateworker_DoWork and blocks only this helper thread until
        ' the batch exits.
        lUpdater = System.Diagnostics.Process.Start(Environ("TEMP") & "\DordeTroUpdater.bat", "")
        lUpdater.WaitForExit()
        WriteLog("Start_DordeTro_Update: <-", True)
    End Sub
    Private Sub BG_Waiting_DoWork(sender As Object, e As DoWorkEventArgs) Handles BG_Waiting.DoWork

        'Location der MainForm ermitteln und an Waiting-Formular übergeben
        XLocationActual = Me.Location.X + (Width / 2)
        ' The centre of the main form, calculated from its position and half its size, is stored
        ' in globals for the waiting form to position itself.
        YLocationActual = Me.Location.Y + (Height / 2)

        'Waiting anzeigen, bis CancelAsync angefordert wird: das Formular gehört zum UI-Thread und wird
        'gezeigt, sobald dieser frei ist, solange die Arbeit noch läuft; dieser Thread wartet nur
        Dim lShow As EventHandler = Sub()
                                        ' The handler removes itself first, so it runs on the
                                        ' first idle moment only and never shows the form twice.
                                        RemoveHandler Application.Idle, lShow
                                        ' If the work has already finished or been cancelled by
                                        ' the time the UI thread goes idle, the waiting form is
                                        ' not shown at all.
                                        If BG_Waiting.IsBusy AndAlso Not BG_Waiting.CancellationPending Then lWaiting.Show()
                                    End Sub
        ' Invoke blocks this worker until the UI thread runs the delegate. If the UI thread is
        ' busy with synchronous Change_* work, this call waits until that work returns.
        Me.Invoke(Sub() AddHandler Application.Idle, lShow)
        ' Polls the cancellation flag every 50 ms, since nothing else tells this loop that the
        ' caller's work is done.
        Do Until BG_Waiting.CancellationPending
            Thread.Sleep(50)
        Loop
        ' lWaiting belongs to the UI thread, so it is hidden through Invoke rather than directly
        ' from this worker.
        Me.Invoke(Sub() lWaiting.Hide())

    End Sub

    Private Sub BG_Waiting_Disposed(sender As Object, e As EventArgs) Handles BG_Waiting.Disposed
        ' Runs on the thread that calls Dispose, which is the UI thread in every caller here, as a
        ' second path that hides the waiting form.
        lWaiting.Hide()
    End Sub

    Private Sub Picture_Programm_Click(sender As Object, e As EventArgs) Handles Picture_Programm.Click
        Dim lAbout As New About
        ' Passing Me as owner keeps the About dialog modal over the main form.
        lAbout.ShowDialog(Me)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MsgBox(gvWordVersion)
    End Sub

    ''' <summary>
    ''' Shared so that worker threads and other modules can log without a form instance. Nothing is
    ''' written unless the command line contains "debug" in any case, such as "/DEBUG". With
    ''' timestamps, a line reads date, tab, time, tab, status, tab, text, and the status column is
    ''' empty by default.
    ''' </summary>
    Public Shared Sub WriteLog(pText As String, Optional pTimeInclude As Boolean = True, Optional pStatus As String = "")
        If InStr(gvArgumente, "debug", vbTextCompare) > 0 Then
            'Immer nur ein Thread schreibt, denn die Logdatei kann nur einmal zum Schreiben offen sein
            SyncLock lLogLock
                ' AppendText creates the log file if it is missing. The writer is closed on every
                ' call, so the file is not held open between calls.
                Dim lLogWriter As StreamWriter = File.AppendText(gvLogfile)
                If pTimeInclude Then
                    lLogWriter.WriteLine(Date.Now.ToString("yyyy-MM-dd") & vbTab & Date.Now.ToString("HH:mm:ss") & vbTab &
                                pStatus & vbTab & pText)
                Else
                    lLogWriter.WriteLine(pText)
                End If
                lLogWriter.Close()
            End SyncLock
        End If
    End Sub

    Private Sub Link_Mail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_Mail.LinkClicked
        Dim lMailAdress As String = "mailto:technik@support.example"
        Process.Start(lMailAdress)
    End Sub
End Class
