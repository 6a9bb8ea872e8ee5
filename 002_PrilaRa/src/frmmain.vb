''' <summary>
''' Main tray form that stays hidden and runs the removable-drive protection for the whole session.
''' On load it fills empty log and crash paths, calls ReadConfig, logs startup state and, on a first
''' run under an admin account with autoplay on, turns autoplay off. It then attaches to the
''' window's message stream, turns protection on and shows the tray balloon. Menu items toggle the
''' cProtect and DevNotify flags or open the other forms, while a timer runs ManageMemory on a
''' schedule. Any load failure goes through HandleCrash, which logs and closes the form, so
''' FormClosed writes the session-end lines.
''' </summary>
Public Class frmmain
    ''' <summary>
    ''' Drive string appended to the scanner command line when the balloon is clicked; other code
    ''' sets it through ScanDrive.
    ''' </summary>
    Private sDrive As String
    ''' <summary>
    ''' Arms the next balloon click to launch the scanner. Other code sets it through OnScan, and it
    ''' is cleared after one click.
    ''' </summary>
    Private sOnScan As Boolean
    Private cTick As Integer
    Private cMin As Double
    Private Sub frmmain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        jLog("SecuraShade is Shutting Down...", False)
        jLog("*******Session End********", False)
        jLog(" ", False)
        ' Mono's NotifyIcon ignores the container it is given, and its hidden window would keep the
        ' program running once this form is gone.
        Tray.Dispose()
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form is only a host for the tray icon and message hook, so it is hidden before
        ' anything is shown.
        Me.Visible = False
        Me.Hide()
        sOnScan = False
        sDrive = ""
        Try
            ' End stops the program at once, before the settings are touched or any session line
            ' is logged.
            If App.PrevInstance Then End 'check for another instance
            jLog("Loading Settings...", False)
            ' Each empty path is replaced with WinDrive() and saved right away, so both paths hold
            ' a value before ReadConfig runs.
            If My.Settings.LogPath.Length = 0 Then
                My.Settings.LogPath = WinDrive()
                My.Settings.Save()
            End If
            If My.Settings.CrashPath.Length = 0 Then
                My.Settings.CrashPath = WinDrive()
                My.Settings.Save()
            End If
            ReadConfig()
            jLog("*******Session Begin********", False)
            jLog("First Run: " & FirstRun(), False)
            jLog("On Start Up: " & OnStart(), False)
            jLog("Autoplay: " & AutoPlay(), False)
            jLog("Admin Account: " & IsAdmin(), False)

            ' Tray_MouseDoubleClick opens the options form only while this flag is True.
            TrayClick = True 'prevent multiple opening of function menu
            StopAutorun() ' stop windows 2000 and XP autoplay
            'check if it is first run (autoplay shall be disabled by default)
            If FirstRun() Then
                If IsAdmin() Then
                    If AutoPlay() Then
                        Try
                            AutoRun(False) ' disable autoplay
                            jLog("Autoplay Disabled", False)
                        Catch
                            jLog("Error Occured: " & Err.Description, False)
                        End Try
                    End If
                End If
            End If
            jLog("Attaching to Windows System...", False)
            ' Reading Me.Handle gives the hidden form a window handle that WindowSubclass can hook
            ' even though it was never shown.
            WindowSubclass.AssignHandle(Me.Handle) ' register as a receiver for windows messages
            Tray.Icon = Me.Icon
            ' Protection starts on and device notifications start off. The menu handlers below
            ' change both flags later.
            cProtect = True
            DevNotify = False
            Tray.Text = "SecuraShade " & My.Application.Info.Version.ToString & vbNewLine & "Status: Running"
            MsgBalloon("Removable Drive Protection Enabled", _
                       "SecuraShade USB Shield Activated", ToolTipIcon.Info)
            jLog("******APP STARTED SUCCESSFULLY******", False)
        Catch ex1 As Exception
            ' After a load failure HandleCrash logs the error and closes the form, which ends the
            ' session.
            Me.Hide()
            HandleCrash(Err, ex1)
        End Try
        
    End Sub

    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        ' Only a Yes answer closes the form, and closing runs FormClosed, which logs and disposes
        ' the tray icon.
        If (MsgBox("Are you sure do you want to quit?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Quit SecuraShade") = MsgBoxResult.Yes) Then
            Me.Close()
        End If
    End Sub
    Private Sub ScanDriveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmdrive.Show()
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        frmoption.Show()
    End Sub
    Private Sub ImmunityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmimmune.Show()
    End Sub
    Private Sub RealTimeProtectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimeProtectionToolStripMenuItem.Click
        ' The menu's Checked state after the click decides the new state. When stopped,
        ' frmimmune's icon marks the tray as stopped.
        If RealTimeProtectionToolStripMenuItem.Checked Then
            cProtect = True
            Tray.Icon = Me.Icon
            Tray.Text = "SecuraShade " & My.Application.Info.Version.ToString & vbNewLine & "Status: Running"
            MsgBalloon("Removable Drive Protection Enabled", _
                       "SecuraShade USB Shield Activated", ToolTipIcon.Info)
        Else
            cProtect = False
            Tray.Icon = frmimmune.Icon
            Tray.Text = "SecuraShade " & My.Application.Info.Version.ToString & vbNewLine & "Status: Stopped"
            MsgBalloon("Removable Drive Protection Disabled", _
                       "SecuraShade USB Shield Deactivated", ToolTipIcon.Warning)
        End If
    End Sub

    Private Sub Tray_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tray.BalloonTipClicked
        ' For example, ScannerPath "scan.exe" and ScanDrive "E:\" run "scan.exe E:\". The flag is
        ' cleared even when the scanner is off or unset, so a later balloon cannot launch it.
        If sOnScan Then
            If My.Settings.UseVirusScanner Then
                If My.Settings.ScannerPath.Length > 0 Then
                    Shell(My.Settings.ScannerPath & " " & sDrive, AppWinStyle.NormalFocus)
                End If
            End If
            sOnScan = False
        End If
    End Sub
    Private Sub Tray_BalloonTipClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tray.BalloonTipClosed
    End Sub

    Private Sub Tray_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tray.MouseDoubleClick
        If TrayClick Then
            frmoption.Show()
        End If
    End Sub

    Private Sub ScanDrivesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanDrivesToolStripMenuItem.Click
        frmdrive.Show()
    End Sub
    Private Sub EnableDeviceNotificationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnudev.Click
        ' DevNotify follows the menu check mark directly.
        DevNotify = mnudev.Checked
    End Sub
    Private Sub VaccinateDrivesToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VaccinateDrivesToolStripMenuItem.Click
        frmimmune.Show()
    End Sub
    Private Sub UnhideFilesAndFoldersInADriveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnhideFilesAndFoldersInADriveToolStripMenuItem.Click
        frmunhide.Show()
    End Sub
    ''' <summary>
    ''' Public so that a load failure can hand off both the VB error object and the exception before
    ''' the form closes.
    ''' </summary>
    Public Sub HandleCrash(ByVal s1 As ErrObject, ByVal ex1 As Exception)
        Crashlog(s1, ex1)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Written by other code before it shows a scan balloon. Tray_BalloonTipClicked reads the
    ''' backing field.
    ''' </summary>
    Public Property ScanDrive() As String
        Get
            Return sDrive
        End Get
        Set(ByVal value As String)
            sDrive = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this True makes only the next balloon click launch the scanner.
    ''' </summary>
    Public Property OnScan() As Boolean
        Get
            Return sOnScan
        End Get
        Set(ByVal value As Boolean)
            sOnScan = value
        End Set
    End Property

    ''' <summary>
    ''' Timer1 ticks every 1000 ms, so cTick counts seconds and cMin is elapsed minutes. With
    ''' SchedMinutes = 5, cleanup runs at tick 300 (300 / 60 = 5), then the count restarts; lowered
    ''' below the minutes already counted, it runs at the next tick. A SchedMinutes of 0 or less
    ''' turns scheduling off.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        cTick += 1
        cMin = cTick / 60
        If cMin >= My.Settings.SchedMinutes And My.Settings.SchedMinutes > 0 Then
            Console.WriteLine("Scheduled Memory Management Started")
            ManageMemory()
            ' The count restarts only after a run, so cMin measures time since the last cleanup.
            cTick = 0
        End If
    End Sub

    Private Sub WebsiteStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
