Imports System.Reflection
Imports Microsoft.Win32
Imports PrilaRa

''' <summary>
''' One test for each feature, through the program's own forms and modules as frmmain joins them.
''' </summary>
Public Class FeatureTests
    Implements IDisposable

    ''' <summary>
    ''' One message with no window handle, shared by the tests that pass it to DoAction; after it
    ''' the tray shows the disconnect balloon when DevNotify is on, and drive locks are released.
    ''' </summary>
    Private Shared ReadOnly DeviceRemoved As Message = Message.Create(IntPtr.Zero, &H219, New IntPtr(&H8004), IntPtr.Zero)

    ''' <summary>
    ''' Mono doesn't add a NotifyIcon to the container it is given, so disposing the tray form leaves
    ''' its icon to the finalizer, which runs once the display is gone: it is disposed here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit builds a new FeatureTests for each test and disposes it afterwards, so the icon is
        ' released after every test while the display still exists.
        PrilaRa.My.Forms.frmmain.Tray.Dispose()
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next test's frmmain
        ' access builds a new form.
        PrilaRa.My.Forms.frmmain = Nothing
    End Sub

    <Fact>
    Public Sub ProtectionMenuStopsAndRestartsProtection()
        Dim main As frmmain = PrilaRa.My.Forms.frmmain
        ' The first click turns protection off and the second turns it back on, so the test ends
        ' in the state it began in; the tooltip and balloon follow each click.
        main.RealTimeProtectionToolStripMenuItem.PerformClick()
        Assert.False(cProtect)
        Assert.EndsWith("Status: Stopped", main.Tray.Text)
        Assert.Equal("Removable Drive Protection Disabled", main.Tray.BalloonTipText)
        main.RealTimeProtectionToolStripMenuItem.PerformClick()
        Assert.True(cProtect)
        Assert.EndsWith("Status: Running", main.Tray.Text)
        Assert.Equal("Removable Drive Protection Enabled", main.Tray.BalloonTipText)
    End Sub

    <Fact>
    Public Sub StartErrorIsWrittenToTheCrashLog()
        Dim dir As String = NewFolder()
        ' CrashPath points at a new, empty folder so the test reads exactly the Crash.log that
        ' HandleCrash writes there.
        PrilaRa.My.Settings.CrashPath = dir
        Try
            ' As the start hands on an error it catches.
            Try
                Throw New DirectoryNotFoundException("Could not find a part of the path")
            Catch ex As Exception
                ' VB fills Err when a Catch block is entered, so HandleCrash gets both the error
                ' object and the exception, as on a failed start.
                PrilaRa.My.Forms.frmmain.HandleCrash(Err, ex)
            End Try
        Finally
            PrilaRa.My.Settings.Reload()
        End Try
        ' The path is joined with "/" because the temp folder is a Unix path here.
        Assert.Contains("System.IO.DirectoryNotFoundException: Could not find a part of the path", IO.File.ReadAllText(dir & "/Crash.log"))
    End Sub

    <Fact>
    Public Sub DeviceNotificationMenuTurnsRemovalBalloonsOn()
        Dim main As frmmain = PrilaRa.My.Forms.frmmain
        main.mnudev.PerformClick()
        Assert.True(DevNotify)
        DoAction(DeviceRemoved)
        Assert.Equal("A Device was Disconnected", main.Tray.BalloonTipText)
        main.mnudev.PerformClick()
        Assert.False(DevNotify)
    End Sub

    <Fact>
    Public Sub DeviceRemovalReleasesTheLockOfADriveThatIsGone()
        ' The lock is recorded under the path's first three characters, "/tm", which is no folder.
        Dim file As String = NewFolder() & "\autorun.inf"
        IO.File.WriteAllText(file, "[autorun]")
        ' A drive that went before it is released in the same pass.
        xDrive.Add("Q:\", "Q")
        Try
            ' The temp path starts with "/", which CharIndex maps to 0, as it does any non-letter.
            LockFile(file, CharIndex(sLeft(file, 1)))
        Catch ex As IOException
            ' Mono can't range-lock a stream opened for reading, as Windows can, so LockFile stops
            ' once it holds the file; the drive is recorded here as LockFile then records it.
            xDrive.Add(sLeft(file, 3), sLeft(file, 1))
        End Try
        Assert.True(IsFileLock(file))
        DoAction(DeviceRemoved)
        Assert.False(IsFileLock(file))
        ' The one removal message clears both the "Q:\" entry added first and the temp path's
        ' entry, leaving xDrive empty.
        Assert.Equal(0, xDrive.Count)
    End Sub

    <Fact>
    Public Sub DriveShieldDeletesAndFreezesTheSelectedFiles()
        Dim dir As String = NewFolder()
        ' A VB Collection, indexed from 1; "gone.exe" is listed but never written, so deleting it
        ' has to fail.
        Dim files As New Collection
        For Each name As String In {"a.exe", "b.exe", "gone.exe"}
            If name <> "gone.exe" Then IO.File.WriteAllText(dir & "\" & name, name)
            files.Add(dir & "\" & name)
        Next
        Dim dialog As frmdialog = PrilaRa.My.Forms.frmdialog
        dialog.Show()
        ' The list keeps the collection's order: item 0 is a.exe, item 1 is b.exe and item 2 is
        ' gone.exe.
        dialog.GetFile(files)
        dialog.CurrentDrive = dir & "\"
        ' With nothing selected, delete opens a message box; MessageOf presses its OK button and
        ' returns the text.
        Assert.Equal("Please select file", MessageOf(Sub() dialog.cmddel.PerformClick()))

        dialog.lst.Items(0).Selected = True
        dialog.lst.Items(2).Selected = True
        dialog.cmddel.PerformClick()
        Assert.Equal("Deleted", dialog.lst.Items(0).SubItems(1).Text)
        Assert.Equal("Delete Failed", dialog.lst.Items(2).SubItems(1).Text)
        Assert.False(IO.File.Exists(dir & "\a.exe"))

        ' Clearing the selection keeps the deleted items out of the freeze, so only b.exe is
        ' frozen.
        dialog.cmdunselect.PerformClick()
        dialog.lst.Items(1).Selected = True
        dialog.cmdfreeze.PerformClick()
        Assert.Equal("Frozen", dialog.lst.Items(1).SubItems(1).Text)
        ' a.exe is gone and gone.exe never existed, so the folder's single file is what freezing
        ' left; its name is eight upper-case hex digits, the pattern RuleTests expects from
        ' CreateRandomSequence.
        Assert.Matches("^[0-9A-F]{8}$", Path.GetFileName(Directory.GetFiles(dir).Single))
        dialog.Close()
    End Sub

    <Fact>
    Public Sub UnhideListsTheHiddenItemsOfAFolder()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(dir & "/.folder")
        IO.File.WriteAllText(dir & "/.file", "")
        IO.File.WriteAllText(dir & "/shown", "")
        Dim unhide As frmunhide = PrilaRa.My.Forms.frmunhide
        unhide.Show()
        unhide.tbpath.Text = dir
        unhide.tbscan.PerformClick()
        Assert.Equal("2 Items Found", unhide.tbstat.Text)
        Assert.Equal({dir & "/.folder", dir & "/.file"}, unhide.lvfiles.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        Cancelled(Sub() unhide.tbbrowse.PerformClick())
        Assert.Equal(dir, unhide.tbpath.Text)
        unhide.Close()
        ' Mono leaves a ToolStrip's text box to the finalizer, which runs once the display is gone.
        unhide.tbpath.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsAreSavedByOkAndShownOnReopening()
        Dim options As frmoption = PrilaRa.My.Forms.frmoption
        Try
            ' With the activity log on, its folder can be browsed for.
            PrilaRa.My.Settings.LogData = True
            ReadConfig()
            options.Show()
            options.optauto.Checked = True
            options.optdelete.Checked = True
            options.chkimmune.Checked = True
            options.trkmin.Value = 7
            options.tbfilesize.Value = 3
            options.txtpath.Text = NewFolder()
            Dim logPath As String = options.txtpath.Text
            Cancelled(Sub() options.cmdbrowse.PerformClick())
            options.cmdok.PerformClick()
            ' OK saves and disposes the form, so the next My.Forms access creates a new instance
            ' that must load every value from the settings.
            Assert.True(options.IsDisposed)
            Assert.True(PrilaRa.My.Settings.AutoAction)
            Assert.Equal(1, PrilaRa.My.Settings.Action)
            Assert.Equal(7, PrilaRa.My.Settings.SchedMinutes)
            Assert.Equal(logPath, PrilaRa.My.Settings.LogPath)

            options = PrilaRa.My.Forms.frmoption
            options.Show()
            Assert.True(options.optauto.Checked)
            Assert.True(options.optdelete.Checked)
            Assert.True(options.chkimmune.Checked)
            Assert.Equal("7 minute(s)", options.lblmin.Text)
            Assert.Equal(3, options.tbfilesize.Value)
            Assert.Equal(Not MassStorageEnabled(), options.chkdisable.Checked)
            options.cmdcancel.PerformClick()
        Finally
            ' Reset returns every setting to its default and ReadConfig reads them back, so later
            ' tests don't see this test's options.
            PrilaRa.My.Settings.Reset()
            ReadConfig()
        End Try
    End Sub

    <Fact>
    Public Sub ExceptedFileIsSkippedUntilItChanges()
        Dim file As String = NewFolder() & "\tool.exe"
        IO.File.WriteAllText(file, "one")
        ' An exception entry is the upper-cased file name, then "|", then the MD5 of the file's
        ' content, here of "one".
        PrilaRa.My.Settings.FileException.Add("TOOL.EXE|" & GetMD5(file))
        Try
            Assert.True(FileExcepted(file))
            ' New content gives a new MD5, so the stored entry no longer matches and the file is
            ' no longer excepted.
            IO.File.WriteAllText(file, "two")
            Assert.False(FileExcepted(file))
        Finally
            PrilaRa.My.Settings.FileException.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub UsbMassStorageBoxesDisableAndWriteProtectItInTheRegistry()
        Dim options As frmoption = PrilaRa.My.Forms.frmoption
        Dim usbstor As String = "HKEY_LOCAL_MACHINE\System\CurrentControlSet\Services\USBSTOR"
        Dim policies As String = "HKEY_LOCAL_MACHINE\System\CurrentControlSet\Control\StorageDevicePolicies"
        ' The program's start gives the thread the user's Windows principal, which IsAdmin asks;
        ' without it, each box would open its "Please login as administrator..." message and wait.
        Assert.NotNull(PrilaRa.My.Application)
        Assert.True(IsAdmin(), "stubs/Administrators.sh makes the user an administrator")
        options.Show()
        Try
            ' Checking the box writes Start 4 under USBSTOR, and checking the read-only box writes
            ' WriteProtect 1; unchecking them in Finally must write back 3 and 0, which is checked
            ' after the form closes.
            options.chkdisable.Checked = True
            Assert.Equal(4, Registry.GetValue(usbstor, "Start", Nothing))
            options.chkreadonly.Checked = True
            Assert.Equal(1, Registry.GetValue(policies, "WriteProtect", Nothing))
        Finally
            options.chkdisable.Checked = False
            options.chkreadonly.Checked = False
            options.cmdcancel.PerformClick()
        End Try
        Assert.Equal(3, Registry.GetValue(usbstor, "Start", Nothing))
        Assert.Equal(0, Registry.GetValue(policies, "WriteProtect", Nothing))
    End Sub

    <Fact>
    Public Sub MemoryIsManagedEverySchedMinutesAndAtOnceWhenLoweredBelowTheCount()
        ' OnTick is Timer's protected method that raises Tick, so invoking it runs the program's
        ' handler at once, one call per interval, without waiting on real time.
        Dim tick As MethodInfo = GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim timer As Timer = PrilaRa.My.Forms.frmmain.Timer1
        Dim output As New StringWriter
        Dim out As TextWriter = Console.Out
        ' The "Scheduled Memory Management Started" line is written to Console.Out, so redirecting
        ' it here captures it.
        Console.SetOut(output)
        Try
            PrilaRa.My.Settings.SchedMinutes = 2
            ' With SchedMinutes 2 and each tick counted as a second, 119 ticks stay short of 120;
            ' the 120th tick must start memory management.
            For i As Integer = 1 To 119
                tick.Invoke(timer, {EventArgs.Empty})
            Next
            Assert.DoesNotContain("Scheduled Memory Management Started", output.ToString)
            tick.Invoke(timer, {EventArgs.Empty})
            Assert.Contains("Scheduled Memory Management Started", output.ToString)
            output.GetStringBuilder.Clear()
            For i As Integer = 1 To 90
                tick.Invoke(timer, {EventArgs.Empty})
            Next
            ' One and a half minutes have passed when the schedule is lowered to one.
            PrilaRa.My.Settings.SchedMinutes = 1
            ' The 90 ticks already exceed the new one-minute schedule of 60, so the next tick must
            ' start it without waiting another minute.
            tick.Invoke(timer, {EventArgs.Empty})
            Assert.Contains("Scheduled Memory Management Started", output.ToString)
        Finally
            Console.SetOut(out)
            PrilaRa.My.Settings.Reload()
        End Try
    End Sub

    <Fact>
    Public Sub ActivityLogGetsEachLineAndRestartsPast1000KB()
        Dim dir As String = NewFolder()
        PrilaRa.My.Settings.LogPath = dir
        wLog = True
        Try
            ' 1001 KB of filler, just past the 1000 KB limit named by the test.
            IO.File.WriteAllText(dir & "/Activity.log", New String("x"c, 1001 * 1024))
            jLog("first line")
            jLog("second line")
        Finally
            wLog = False
            PrilaRa.My.Settings.Reload()
        End Try
        Dim lines() As String = IO.File.ReadAllLines(dir & "/Activity.log")
        ' Only two lines remain, so the oversized file was started over before the first line and
        ' was kept for the second.
        Assert.Equal(2, lines.Length)
        Assert.EndsWith(" first line", lines(0))
        Assert.EndsWith(" second line", lines(1))
    End Sub
End Class
