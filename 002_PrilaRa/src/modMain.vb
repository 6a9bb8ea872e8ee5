' Guards removable drives against autorun-style infection from a tray application, keeping its
' switches and shared lists in module-level state. A window procedure passes messages to DoAction,
' which turns a volume arrival into DeviceDetected and then ScanData. ScanData first locks or
' neutralises autorun.inf through LookAutorun, then builds a list of suspicious top-level files
' with TabulateFiles, AnalyzeFile and AnalyzeLnk. It either hands that list to a dialog or acts on
' it at once in FixFile, according to the flags that ReadConfig copies from settings. Helpers also
' edit the registry policies for autorun, startup, USB storage and write protection.
Option Explicit On
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.ComponentModel

Module modMain
    Public WithEvents WindowSubclass As New SubclassHWND
    Public cAuto As Boolean
    Public cUnhide As Boolean
    Public cImmunity As Boolean
    ''' <summary>
    ''' The action for flagged files and autorun.inf: iDelete removes them, iFreeze renames them to
    ''' a random name, and iNothing leaves them alone. ClearAutorun holds autorun.inf open instead
    ''' when the action is iNothing.
    ''' </summary>
    Public cAction As iAction
    ''' <summary>
    ''' Open streams that hold a lock on an autorun target binary, one slot per drive, indexed by
    ''' CharIndex of the drive letter (1 for A through 26 for Z, 0 for anything else).
    ''' </summary>
    Public BinFile(0 To 27) As FileStream
    ''' <summary>
    ''' Open streams that hold autorun.inf locked, indexed the same way as BinFile; LockFile fills a
    ''' slot and UnlockFile closes it.
    ''' </summary>
    Public xLock(0 To 27) As FileStream
    ''' <summary>
    ''' Paths of hidden files and folders found during the current scan. TabulateFiles empties it
    ''' and UnhideFiles resets their attributes.
    ''' </summary>
    Public xHidden As New Collection
    ''' <summary>
    ''' Roots of drives whose autorun.inf is locked, stored as "E:\" under the key "E".
    ''' CheckPlugDevices walks it to release locks when a drive is gone.
    ''' </summary>
    Public xDrive As New Collection
    Public cProtect As Boolean
    Public TrayClick As Boolean
    Public DevNotify As Boolean
    Public wLog As Boolean
    Dim ls1 As ListViewItem
    ''' <summary>
    ''' Set by LookAutorun when the scanned drive has an autorun.inf. ScanData and FixFile use it to
    ''' pick the balloon message.
    ''' </summary>
    Public atf As Boolean
    Public ForceAction As Boolean
    Public LogPath As String
    ''' <summary>
    ''' Message id from RegisterWindowMessage for the shell's autoplay cancel query. It stays 0
    ''' until StopAutorun succeeds.
    ''' </summary>
    Public QueryCancelAutoPlay As Integer = 0
    Public Declare Auto Function RegisterWindowMessage Lib "user32.dll" (ByVal lpString As String) As UInt32
    ''' <summary>
    ''' Mirrors the common header of a device broadcast, so its type field can be read before the
    ''' rest of the structure is interpreted.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Structure DEV_BROADCAST_HDR
        Public dbch_size As Integer
        Public dbch_devicetype As Integer
        Public dbch_reserved As Integer
    End Structure
    Private Const WM_DEVICECHANGE As Integer = &H219
    Private Const DBT_DEVICEARRIVAL As Integer = &H8000
    Private Const DBT_DEVTYP_VOLUME As Integer = &H2
    Private Const DBT_DEVICEREMOVECOMPLETE As Long = &H8004
    ''' <summary>
    ''' Volume form of the device broadcast. Bit n of dbcv_unitmask marks drive letter n, counting A
    ''' as 0.
    ''' </summary>
    Private Structure DEV_BROADCAST_VOLUME
        Public dbcv_size As Integer
        Public dbcv_devicetype As Integer
        Public dbcv_reserved As Integer
        Public dbcv_unitmask As Integer
        Public dbcv_flags As Short
    End Structure
    ''' <summary>
    ''' Maps a mask with exactly one bit set to its letter; for example, 16 = 2^4 gives "E". A mask
    ''' with several bits or none matches no power of two, so no letter is assigned.
    ''' </summary>
    Private Function GetDriveLetterFromMask(ByRef Unit As Integer) As Char
        Dim i As Integer
        For i = 0 To 25
            If Unit = 2 ^ i Then
                Return Chr(65 + i)
            End If
        Next
    End Function
    Private rValue As Integer
    Private rsvalue As Integer
    Private Regkey As RegistryKey
    Private RegKey2 As RegistryKey
    Private Gvalue As Integer
    Private tvalue As Integer
    Private Regpath As String = "System\CurrentControlSet\Services\USBSTOR"
    Private ReadAndWriteRegPath2 As String = "System\CurrentControlSet\Control"
    Private ReadAndWriteRegPath As String = "System\CurrentControlSet\Control\StorageDevicePolicies"
    Public oReg
    Public Structure ApplicationClass
        Dim PrevInstance As Boolean
        Dim Path As String
        Dim CompanyName As String
        Dim ProductName As String
        Dim Version As String
        Dim Title As String
        Dim Major As String
        Dim MajorRevision As String
        Dim Minor As String
        Dim MinorRevision As String
        Dim Revision As String
        Dim Description As String
        Dim Copyright As String
    End Structure
    Enum iAction
        iNothing
        iDelete
        iFreeze
    End Enum
    ''' <summary>
    ''' Builds a fresh snapshot on every call, which also enumerates processes for PrevInstance each
    ''' time.
    ''' </summary>
    Function App() As ApplicationClass
        With App
            .PrevInstance = GetPrevInstance
            .Path = My.Application.Info.DirectoryPath
            .CompanyName = My.Application.Info.CompanyName
            .ProductName = My.Application.Info.ProductName
            .Version = My.Application.Info.Version.ToString
            .Major = My.Application.Info.Version.Major
            .MajorRevision = My.Application.Info.Version.MajorRevision
            .Minor = My.Application.Info.Version.Minor
            .MinorRevision = My.Application.Info.Version.MinorRevision
            .Revision = My.Application.Info.Version.Revision
            .Title = My.Application.Info.Title
            .Description = My.Application.Info.Description
            .Copyright = My.Application.Info.Copyright
        End With
    End Function
    Function WinDrive() As String
        ' Root of the system volume in lower case; for example, "C:\Windows\system32" gives "c:\", and
        ' no system directory gives "".
        Return Left(System.Environment.SystemDirectory, 3).ToLower
    End Function
    Private Function GetPrevInstance() As Boolean
        ' Another instance counts as running when more than one process has the same name as this
        ' one, including this process itself.
        If Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    Function DataExists(ByVal path As String) As Boolean
        Return My.Computer.FileSystem.FileExists(path)
    End Function
    Function DirExists(ByVal path As String) As Boolean
        Return My.Computer.FileSystem.DirectoryExists(path)
    End Function
    Function IsDir(ByVal path As String) As Boolean
        Return My.Computer.FileSystem.DirectoryExists(path)
    End Function
    ''' <summary>
    ''' Only the first character of the argument is used, so "e", "E:" and "E:\x" all become "E:\".
    ''' Scanning runs only when the drive reports ready. With automatic action off, TabulateFiles
    ''' also collects autorun files so the dialog can show them.
    ''' </summary>
    Sub ScanData(ByVal drive As String, Optional ByVal act As iAction = iAction.iNothing)
        drive = Left(drive, 1) & ":\"
        If Not MediaExists(drive) Then jLog("No Media Exists") : Exit Sub
        jLog("Look for autorun.inf...")
        ' Runs before the file listing so that autorun.inf and its binary are locked, or already
        ' removed, and so that atf is set for the messages below.
        LookAutorun(drive)
        MsgBalloon("Please Wait...", "Scanning New Drive", ToolTipIcon.Info)
        jLog("Automatic Action for scanning: " & cAuto)
        Dim files As Collection = TabulateFiles(drive, Not cAuto)
        jLog("Auto File Found: " & files.Count)
        If files.Count > 0 Then
            If cAuto = False Then
                jLog("Entering Dialog...")
                ' The dialog is shown first and then given the list and the drive. The user picks
                ' the action there rather than here.
                frmdialog.Show()
                frmdialog.GetFile(files)
                frmdialog.CurrentDrive = drive
                MsgBalloon("Choose now your action!", "Scan Complete!", ToolTipIcon.Info)
            Else
                'Force Fixing Files
                ClearAutorun(drive)
                FixFile(files)
                If ForceAction = True Then
                    UnhideAllFilesAndFolder(drive)
                End If
            End If
        Else
            ' No suspicious files: autorun.inf still gets the configured treatment, and the
            ' balloon reports whether one was found.
            ClearAutorun(drive)
            If ForceAction = True Then
                UnhideAllFilesAndFolder(drive)
            End If
            If atf Then
                If Not My.Settings.UseVirusScanner Then
                    MsgBalloon("New Drive: " & drive & vbNewLine & "Drive Name: " & DriveName(drive), "Autorun File Blocked!", ToolTipIcon.Error)
                Else
                    If My.Settings.UseVirusScanner = True Then
                        frmmain.ScanDrive = drive
                        frmmain.OnScan = True
                        MsgBalloon("New Drive: " & drive & vbNewLine & "Drive Name: " & DriveName(drive) & vbNewLine & "(Click here to scan the drive further using antivirus program)", "Autorun File Blocked!", ToolTipIcon.Error)
                    End If
                End If
            Else
                MsgBalloon("New Drive: " & drive & vbNewLine & "Drive Name: " & DriveName(drive), "No Threat Found", ToolTipIcon.Info)
            End If
        End If
        files = Nothing
    End Sub
    ''' <summary>
    ''' Clears the hidden state only on files and folders at the top level of the drive. Items that
    ''' cannot be changed are skipped silently.
    ''' </summary>
    Sub UnhideAllFilesAndFolder(ByVal drive As String)
        Dim folder As String
        Dim files As String
        For Each files In Directory.GetFiles(drive)
            If HiddenData(files) Then
                Try
                    SetAttr(files, vbNormal)
                Catch
                End Try
            End If
        Next
        For Each folder In Directory.GetDirectories(drive)
            If HiddenData(folder) Then
                Try
                    SetAttr(folder, vbNormal)
                Catch
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' IsFileLock reports true both when the file is held open and when it is missing, so in either
    ''' case nothing is done. Otherwise the file is deleted, renamed to a random name, or locked,
    ''' according to cAction. Errors are swallowed.
    ''' </summary>
    Sub ClearAutorun(ByVal drive As String)
        jLog("Clearing autorun on 2nd pass...")
        Try
            If Not IsFileLock(drive & "autorun.inf") Then
                If cAction = iAction.iDelete Then
                    Kill(drive & "autorun.inf")
                ElseIf cAction = iAction.iFreeze Then
                    SwapExtension(drive & "autorun.inf", True)
                Else
                    LockFile(drive & "autorun.inf", CharIndex(Mid(drive, 1, 1)))
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' All messages go through the tray icon of the main form; the 5000 ms timeout is only a hint
    ''' to the shell.
    ''' </summary>
    Sub MsgBalloon(ByVal Prompt As String, Optional ByVal title As String = "", Optional ByVal Icon As ToolTipIcon = ToolTipIcon.None)
        frmmain.Tray.BalloonTipTitle = title
        frmmain.Tray.BalloonTipText = Prompt
        frmmain.Tray.BalloonTipIcon = Icon
        frmmain.Tray.ShowBalloonTip(5000)
    End Sub
    ''' <summary>
    ''' WM_DEVICECHANGE and the shell's autoplay cancel message are handled. Arrivals are scanned
    ''' only when protection is on and the device is a volume. The tray icon is refreshed after any
    ''' device change to match cProtect.
    ''' </summary>
    Sub DoAction(ByVal m As System.Windows.Forms.Message)
        Dim dev As DEV_BROADCAST_HDR
        Dim drvStr As String
        Dim vol As DEV_BROADCAST_VOLUME
        If m.Msg = WM_DEVICECHANGE Then
            If m.WParam = DBT_DEVICEARRIVAL Then
                If DevNotify = True Then MsgBalloon("New Device Connected", "Notification")
                ' NEW DEVICE DETECTED
                jLog(">> New Device Detected")
                jLog("Device Protection: " & cProtect)
                If cProtect = True Then
                    ' The header is read first, because only a volume broadcast may be
                    ' reinterpreted as DEV_BROADCAST_VOLUME from the same pointer.
                    dev = PtrToStructure(m.LParam, GetType(DEV_BROADCAST_HDR))
                    If (dev.dbch_devicetype = DBT_DEVTYP_VOLUME) Then
                        vol = PtrToStructure(m.LParam, GetType(DEV_BROADCAST_VOLUME))
                        drvStr = GetDriveLetterFromMask(vol.dbcv_unitmask) & ":\"
                        jLog("New Drive Found: " & drvStr)
                        DeviceDetected(drvStr)
                    End If
                End If
            ElseIf m.WParam = DBT_DEVICEREMOVECOMPLETE Then
                ' DEVICE IS NOW REMOVED
                jLog("<< Drive is Disconnected")
                ' A removal does not say which drive went away, so every locked drive in xDrive is
                ' checked for whether it still exists.
                CheckPlugDevices()
                If DevNotify = True Then MsgBalloon("A Device was Disconnected", "Notification")
            End If
            ' The tray icon is switched on any device change message, not only on arrivals and
            ' removals.
            If cProtect = True Then
                frmmain.Tray.Icon = frmmain.Icon
            Else
                frmmain.Tray.Icon = frmimmune.Icon
            End If
        End If
        If m.Msg = QueryCancelAutoPlay Then
            jLog("Autorun Currently OFF")
        End If
    End Sub
    ''' <summary>
    ''' Returns the extension length without its dot; for example, ".exe" gives 3, and a name with
    ''' no extension gives -1.
    ''' </summary>
    Function GetExtensionLength(ByVal path As String) As Long
        Dim file As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(path)
        GetExtensionLength = Len(file.Extension) - 1
    End Function
    ''' <summary>
    ''' Everything after the last backslash; a path with no backslash is returned whole, because
    ''' InStrRev yields 0 and Mid then starts at 1.
    ''' </summary>
    Function GetFileName(ByVal path As String) As String
        Dim b As Long = InStrRev(path, "\") + 1
        Return Mid(path, b)
    End Function
    Function GetExtension(ByVal path As String) As String
        Dim file As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(path)
        Return file.Extension.Replace(".", "").ToLower
    End Function
    ''' <summary>
    ''' Clears attributes first so read-only or hidden files can be renamed. By default the
    ''' extension is replaced: "virus.exe" is 9 characters, less 3 gives "virus.", and the new name
    ''' is "virus.xxx". With SwapFileName set, the file instead takes the name from
    ''' Immunity.CreateRandomSequence. The result is True only when the rename does not throw.
    ''' </summary>
    Function SwapExtension(ByVal filename As String, Optional ByVal SwapFileName As Boolean = False) As Boolean
        Try
            SetAttr(filename, vbNormal)
            If Not SwapFileName Then
                My.Computer.FileSystem.RenameFile(filename, Left(GetFileName(filename), Len(GetFileName(filename)) - GetExtensionLength(filename)) & "xxx")
            Else
                My.Computer.FileSystem.RenameFile(filename, Immunity.CreateRandomSequence)
            End If
            SwapExtension = True
        Catch
            jLog("Error on Swap Extension: " & Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' False writes 0xFF to NoDriveAutoRun and NoDriveTypeAutoRun in both the machine and the user
    ''' Explorer policy keys; True deletes those four values. The first failing write or delete
    ''' stops the rest, and the failure is logged.
    ''' </summary>
    Sub AutoRun(ByVal c As Boolean)
        Dim MachineReg As RegistryKey
        Dim UserReg As RegistryKey
        Try
            MachineReg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\", True)
            UserReg = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\", True)
            Try
                If c = False Then
                    MachineReg.SetValue("NoDriveAutoRun", &HFF)
                    MachineReg.SetValue("NoDriveTypeAutoRun", &HFF)
                    UserReg.SetValue("NoDriveAutoRun", &HFF)
                    UserReg.SetValue("NoDriveTypeAutoRun", &HFF)
                Else
                    MachineReg.DeleteValue("NoDriveAutoRun")
                    MachineReg.DeleteValue("NoDriveTypeAutoRun")
                    UserReg.DeleteValue("NoDriveAutoRun")
                    UserReg.DeleteValue("NoDriveTypeAutoRun")
                End If
            Catch
                jLog("Error: " & Err.Description)
            End Try
            MachineReg.Close()
            UserReg.Close()
        Catch
            jLog("Registry access error: " & Err.Description)
        End Try
        MachineReg = Nothing
        UserReg = Nothing
    End Sub
    ''' <summary>
    ''' Adds or removes the program's value under the machine Run key, pointing at the executable in
    ''' the application folder. This needs write access to HKLM.
    ''' </summary>
    Sub AddToStart(ByVal c As Boolean)
        Dim winReg As RegistryKey = Nothing
        Try
            winReg = Registry.LocalMachine.OpenSubKey("Software\microsoft\windows\currentversion\run\", True)
            Try
                If c = True Then
                    winReg.SetValue("Sunrise USB Shield", App.Path & "\" & My.Application.Info.AssemblyName & ".exe")
                Else
                    winReg.DeleteValue("Sunrise USB Shield")
                End If
            Catch
                jLog("Error Occured: " & Err.Description)
            End Try
        Catch
            jLog("Registry Access Error: " & Err.Description)
        End Try
        If winReg IsNot Nothing Then winReg.Close()
        winReg = Nothing
    End Sub
    ''' <summary>
    ''' The set of extensions treated as runnable is matched against the lower-cased extension
    ''' without its dot.
    ''' </summary>
    Function IsExecutable(ByVal path As String) As Boolean
        Dim Ext As String = GetExtension(path)
        If Ext = "exe" Then Return True
        If Ext = "scr" Then Return True
        If Ext = "pif" Then Return True
        If Ext = "cmd" Then Return True
        If Ext = "vmx" Then Return True
        If Ext = "com" Then Return True
        If Ext = "bat" Then Return True
        If Ext = "vbs" Then Return True
        If Ext = "cpl" Then Return True
        If Ext = "bpl" Then Return True
        Return False
    End Function
    ''' <summary>
    ''' The listed numbers are the attribute sums that contain Hidden (2) combined only with
    ''' ReadOnly (1), System (4), Directory (16) or Archive (32); for example, 22 = 16 + 4 + 2.
    ''' Other sums fall through to the bitwise checks below. Any error counts as not hidden.
    ''' </summary>
    Function HiddenData(ByVal path As String) As Boolean
        Dim r As Long
        Try
            r = GetAttr(path)
            Select Case r
                Case 2, 3, 6, 7, 18, 19, 22, 23, 34, 35, 38, 39
                    Return True
            End Select
            If IsDir(path) Then
                Return HiddenDirectory(path)
            Else
                Return HiddenFile(path)
            End If
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Asks WScript.Shell for the shortcut's target. If that throws, Shell32 is tried through
    ''' FollowPath, which returns "" when it also fails.
    ''' </summary>
    Function FollowShortcut(ByVal iPath As String) As String
        jLog("Getting the target from shortcut....")
        Dim oShell, oLink
        Dim source As String
        Try
            oShell = CreateObject("WScript.Shell")
            oLink = oShell.CreateShortcut(iPath)
            source = oLink.TargetPath.ToString
            jLog("Target: " & source)
            Return source
        Catch
            source = FollowPath(iPath)
            Return source
        End Try
    End Function
    ''' <summary>
    ''' Resolves the link through the shell namespace of its folder and the folder item of the same
    ''' name. Any error in these steps jumps to the label and gives "".
    ''' </summary>
    Function FollowPath(ByVal DOSYA As String) As String
        On Error GoTo a
        Dim Shell, Folder, Dosya2, ShellLinkObject
        Dim strfol As String
        Shell = CreateObject("Shell32.Shell")
        Folder = CreateObject("Shell32.Folder")
        Dosya2 = CreateObject("Shell32.FolderItem")
        ShellLinkObject = CreateObject("Shell32.ShellLinkObject")
        strfol = DOSYA
        Folder = Shell.NameSpace(New IO.FileInfo(strfol).DirectoryName)
        Dosya2 = Folder.Items.Item(System.IO.Path.GetFileName(strfol))
        ShellLinkObject = Dosya2.GetLink
        FollowPath = ShellLinkObject.Path.ToString
        Shell = Nothing
        Folder = Nothing
        Dosya2 = Nothing
        ShellLinkObject = Nothing
        Exit Function
a:
        FollowPath = ""
    End Function
    ''' <summary>
    ''' Treated as a first run when the user policy NoDriveTypeAutorun is anything but 255,
    ''' including when the value is missing (the default "0"). A missing key throws and gives False.
    ''' </summary>
    Function FirstRun() As Boolean
        Dim h As RegistryKey
        Dim NewValue As Integer
        Try
            h = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            NewValue = Val(h.GetValue("NoDriveTypeAutorun", "0"))
            If NewValue <> 255 Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the file with no sharing and locks its first 100 bytes, so other processes cannot read
    ''' or replace it while the drive is attached. The drive is recorded in xDrive keyed by its
    ''' letter, and adding a letter already present throws, so UnlockFile must run before a second
    ''' lock on the same drive.
    ''' </summary>
    Sub LockFile(ByVal ipath As String, ByVal index As Integer)
        xLock(index) = New IO.FileStream(ipath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        xLock(index).Lock(&H0, 100)
        xDrive.Add(sLeft(ipath, 3), sLeft(ipath, 1))
        jLog(sLeft(ipath, 3) & " added on Locked Drives")
    End Sub
    ''' <summary>
    ''' Failures releasing the stream are logged, but the drive is still taken out of xDrive so that
    ''' a later LockFile can add it again.
    ''' </summary>
    Sub UnlockFile(ByVal ipath As String, ByVal index As Integer)
        Try
            xLock(index).Unlock(&H0, 100)
            xLock(index).Close()
        Catch
            jLog("Error Occured: " & Err.Description)
        End Try
        xDrive.Remove(sLeft(ipath, 1))
        jLog(sLeft(ipath, 3) & " removed on Locked Drives")
    End Sub
    Sub CheckPlugDevices()
        jLog("Checking connected devices...")
        If xDrive.Count = 0 Then
            jLog("No Locked Devices found")
            Exit Sub
        End If
        With xDrive
            Dim i As Integer, c As Long = xDrive.Count
            Try
                ' From the last entry back, as UnlockFile removes the entry it releases.
                For i = c To 1 Step -1
                    Dim drv As String = .Item(i).ToString
                    If Not My.Computer.FileSystem.DirectoryExists(drv) Then
                        UnlockFile(drv, CharIndex(sLeft(drv, 1)))
                        Try
                            UnlockBinFile(drv, CharIndex(sLeft(drv, 1)))
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Catch
            End Try
        End With
        jLog("Checking Devices Completed!")
    End Sub
    ''' <summary>
    ''' Same lock as LockFile but kept in BinFile and not recorded in xDrive. It is released only
    ''' through UnlockBinFile.
    ''' </summary>
    Sub LockBinFile(ByVal ipath As String, ByVal index As Integer)
        BinFile(index) = New IO.FileStream(ipath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        BinFile(index).Lock(&H0, 100)
    End Sub
    Sub UnlockBinFile(ByVal ipath As String, ByVal index As Integer)
        Try
            BinFile(index).Unlock(&H0, 100)
            BinFile(index).Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Opens for read and write. Any failure counts as locked, including a missing file, a
    ''' read-only file or access denied.
    ''' </summary>
    Function IsFileLock(ByVal ipath As String) As Boolean
        Dim fte As FileStream
        Try
            fte = New FileStream(ipath, FileMode.Open)
            fte.Close()
            IsFileLock = False
        Catch
            Return True 'file is locked
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds xHidden for this scan and returns a new list of paths to act on. Autorun files are
    ''' listed only when IncludeAutorun is set; then autorun.inf is relocked after LocateBinary has
    ''' read it. Top-level files with risky extensions are then checked, shortcuts through
    ''' AnalyzeLnk and the rest through AnalyzeFile.
    ''' </summary>
    Function TabulateFiles(ByVal drive As String, Optional ByVal IncludeAutorun As Boolean = False) As Collection
        Dim files As New Collection
        jLog("Scanning suspicious files...")
        files.Clear()
        jLog("FileList cleared")
        xHidden.Clear()
        jLog("HiddenList cleared")
        System.Windows.Forms.Application.DoEvents()
        Dim ipath As String
        Dim ext As String, binf As String
        Try
            If IncludeAutorun Then
                For Each ipath In My.Computer.FileSystem.GetFiles(drive, FileIO.SearchOption.SearchTopLevelOnly, "autorun.*")
                    If GetExtension(ipath) = "inf" Then
                        files.Add(ipath)
                        ' A lock held by this program is released first so the ini can be read,
                        ' then taken again. This order also frees the xDrive key that LockFile
                        ' re-adds.
                        If IsFileLock(ipath) Then
                            UnlockFile(ipath, CharIndex(Left(drive, 1)))
                            binf = LocateBinary(ipath)
                            LockFile(ipath, CharIndex(Left(drive, 1)))
                        Else
                            binf = LocateBinary(ipath)
                            LockFile(ipath, CharIndex(Left(drive, 1)))
                        End If
                        If DataExists(binf) = True Then files.Add(binf)
                    ElseIf IsExecutable(ipath) = True Then
                        files.Add(ipath)
                    End If
                Next
            End If
        Catch
            jLog("Error Occured: " & Err.Description)
        End Try
        For Each ipath In My.Computer.FileSystem.GetFiles(drive, FileIO.SearchOption.SearchTopLevelOnly, "*.exe", "*.scr", "*.lnk", "*.com", "*.vbs", "*.cmd", "*.vmx", "*.pif", "*.bat")
            ext = GetExtension(ipath).ToLower
            If ext = "lnk" Then
                AnalyzeLnk(ipath, files)
            Else
                AnalyzeFile(ipath, files)
            End If
        Next
        jLog("Suspicious files found: " & files.Count)
        jLog("Hidden files found: " & xHidden.Count)
        Return files
    End Function
    ''' <summary>
    ''' Acts on each path according to cAction and ignores per-file errors. Then, if unhiding is on,
    ''' hidden items and top-level folders are restored. The drive for the messages and for
    ''' FixDirectories is taken from the first path in the list.
    ''' </summary>
    Sub FixFile(ByVal f As Collection)
        If f.Count = 0 Then Exit Sub
        Dim i As Long
        System.Windows.Forms.Application.DoEvents()
        jLog("Fixing Affected Files...")
        Try
            For i = 1 To f.Count
                Try
                    If cAction = iAction.iDelete Then
                        ' A file held by this program has to be released before it can be deleted;
                        ' if the autorun lock cannot be released, the binary lock for that drive
                        ' is tried instead.
                        If IsFileLock(f(i).ToString) Then
                            Try
                                UnlockFile(f(i).ToString, CharIndex(Left(f(i).ToString, 1)))
                            Catch
                                UnlockBinFile(f(i).ToString, CharIndex(Left(f(i).ToString, 1)))
                            Finally
                            End Try
                        End If
                        SetAttr(f(i).ToString, vbNormal)
                        Kill(f(i).ToString)
                    ElseIf cAction = iAction.iFreeze Then
                        ' Check for lock
                        If IsFileLock(f(i).ToString) Then
                            Try
                                UnlockFile(f(i).ToString, CharIndex(Left(f(i).ToString, 1)))
                            Catch
                                UnlockBinFile(f(i).ToString, CharIndex(Left(f(i).ToString, 1)))
                            Finally
                            End Try
                        End If
                        SetAttr(f(i).ToString, vbNormal)
                        SwapExtension(f(i).ToString, True)
                    End If
                    If cUnhide = True Then
                        Try
                            ' Dropping the last 4 characters gives the item the flagged file
                            ' imitates; for example, "E:\Photos.exe" becomes "E:\Photos", which is
                            ' then unhidden.
                            SetAttr(sLeft(f(i).ToString, f(i).ToString.Length - 4), vbNormal)
                        Catch
                        End Try
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
        If cUnhide = True Then
            jLog("Unhiding Affected Files...")
            UnhideFiles()
            jLog("Fixing Affected Directories...")
            FixDirectories(Left(f(1).ToString, 1) & ":\")
        End If
        If atf = False Then
            If Not My.Settings.UseVirusScanner Then
                MsgBalloon("Files Blocked: " & f.Count & vbNewLine & "Drive Letter: " & Left(f(1).ToString, 3) & vbNewLine & "Drive Name: " & DriveName(Left(f(1).ToString, 3)), "Infection Blocked!", ToolTipIcon.Error)
            Else
                frmmain.ScanDrive = Left(f(1).ToString, 3)
                frmmain.OnScan = True
                MsgBalloon("Files Blocked: " & f.Count & vbNewLine & "Drive Letter: " & Left(f(1).ToString, 3) & vbNewLine & "Drive Name: " & DriveName(Left(f(1).ToString, 3)) & vbNewLine & vbNewLine & "(Click here for further scanning using antivirus)", "Infection Blocked!", ToolTipIcon.Error)
            End If
        Else
            MsgBalloon("Autorun File Blocked." & vbNewLine & vbNewLine & "Files Blocked: " & f.Count & vbNewLine & "Drive Letter: " & Left(f(1).ToString, 3) & vbNewLine & "Drive Name: " & DriveName(Left(f(1).ToString, 3)), "Infection Blocked!", ToolTipIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Looks through the autorun section keys in a fixed order, and the first non-empty value wins.
    ''' A bare name gets the drive root: "scan.exe" on E becomes "E:\scan.exe". A value containing a
    ''' backslash gets only "E:", so "\bin\x.exe" becomes "E:\bin\x.exe". Arguments in the value are
    ''' kept as they are. Any error gives "".
    ''' </summary>
    Function LocateBinary(ByVal ipath As String) As String
        On Error GoTo a
        Dim mVal As String
        Dim Cfg As New ini(ipath)
        Dim tmp As String = Cfg.GetString("autorun", "open", "")
        mVal = tmp
        tmp = Cfg.GetString("autorun", "shell", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "explore", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "command", "")
        If mVal = "" Then mVal = tmp

        tmp = Cfg.GetString("autorun", "shell\open", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "shell\open\command", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "shell\explore\command", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "shell\command\open", "")
        If mVal = "" Then mVal = tmp

        tmp = Cfg.GetString("autorun", "shell\verb\command", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "shell\command\verb", "")
        If mVal = "" Then mVal = tmp
        tmp = Cfg.GetString("autorun", "shell\explore\open", "")
        If mVal = "" Then mVal = tmp

        If mVal.Length = 0 Then Return ""

        If InStr(mVal, "\") = 0 Then 'open=scan.exe
            mVal = Left(ipath, 3) & mVal
        Else
            mVal = Left(ipath, 2) & mVal
        End If
        Return mVal
a:
        Return ""
    End Function
    ''' <summary>
    ''' Looks at the drive root for other files with the same base name as s1; for example,
    ''' "E:\Docs.exe" gives "Docs" and the search pattern "Docs.*". A match with a non-executable
    ''' extension flags s1 in three cases: the match is hidden (it is then queued in xHidden), s1 is
    ''' a shortcut, or s1 is an exe or scr whose icon matches at least 60 percent. With no such
    ''' match, the result is False.
    ''' </summary>
    Function DuplicateFile(ByVal s1 As String) As Boolean
        Dim drive As String = sLeft(s1, 1) & ":\"
        jLog("Look for duplicated filenames...")
        Dim nx As String
        Dim fn As String = GetFileName(sLeft(s1, s1.Length - GetExtensionLength(s1) - 1))
        For Each nx In My.Computer.FileSystem.GetFiles(drive, FileIO.SearchOption.SearchTopLevelOnly, fn & ".*")
            If LCase(nx) <> LCase(s1) Then
                'Same destination name, different file
                Dim a1 As String = fn
                Dim a2 As String = GetFileName(sLeft(nx, nx.Length - GetExtensionLength(nx) - 1))
                If a1.ToLower = a2.ToLower Then

                    'Same file name, different extension
                    If Not IsExecutable(nx) Then

                        'File with no known executable extension found
                        If HiddenData(nx) = True Then
                            xHidden.Add(nx)
                            'Check on hidden Files
                            Return True
                        End If

                        'Check file icon
                        Dim ext As String = LCase(GetExtension(s1))
                        If ext = "lnk" Then
                            Return True ' Suspected as icon spoofing
                        ElseIf ext = "exe" Or ext = "scr" Then
                            If SameIcon(s1, nx, 60) = True Then Return True
                            Return False
                        Else
                            Return False
                        End If
                    End If
                End If
            End If
        Next
        jLog("Hidden Files Found: " & xHidden.Count)
    End Function
    ''' <summary>
    ''' Copies settings into the module flags. This must run before scanning, because the scan paths
    ''' read the flags and not the settings.
    ''' </summary>
    Sub ReadConfig()
        With My.Settings
            cAuto = .AutoAction
            cUnhide = .UnHide
            cImmunity = .Immunity
            cAction = .Action
            wLog = .LogData
            ForceAction = .ForceAction
            LogPath = .LogPath
        End With
    End Sub
    ''' <summary>
    ''' Any "://" counts as a URL, so shortcuts to web or other protocol targets are left alone.
    ''' </summary>
    Function IsURL(ByVal path As String) As Boolean
        If InStr(path, "://") <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' A target counts as a real path only if it holds "\\" or ":\". Relative or bare targets fail
    ''' this test, and AnalyzeLnk flags them.
    ''' </summary>
    Function ValidPath(ByVal path As String) As Boolean
        If InStr(path, "\\") <> 0 Or InStr(path, ":\") <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Resets the attributes of the paths gathered in xHidden, skipping failures, and then empties
    ''' the list so the next scan starts fresh.
    ''' </summary>
    Sub UnhideFiles()
        If cUnhide = True Then
            Dim i As Long
            For i = 0 To xHidden.Count
                Try
                    SetAttr(xHidden(i).ToString, vbNormal)
                Catch
                End Try
            Next
            xHidden.Clear()
        End If
    End Sub
    Function sLeft(ByVal str As String, ByVal le As Long) As String
        Return Left(str, le)
    End Function
    Sub StopAutorun()
        Try
            QueryCancelAutoPlay = RegisterWindowMessage("QueryCancelAutoPlay")
            If QueryCancelAutoPlay > 0 Then
                jLog("Autorun is now suppressed")
            End If
        Catch
            jLog("Error Occured: " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Always writes to the console. The file log is written only when wLog is on and
    ''' DisableRecursion is false; WriteLog passes true when it reports its own errors, so a failing
    ''' log file cannot loop.
    ''' </summary>
    Sub jLog(ByVal prompt As String, Optional ByVal DisableRecursion As Boolean = False)
        Console.WriteLine(Now & " " & prompt)
        If DisableRecursion = False Then
            If wLog = True Then WriteLog(Now & " " & prompt)
        End If
    End Sub
    ''' <summary>
    ''' TrayClick mirrors the enabled state of the tray menu, so other handlers can check whether
    ''' clicks should be acted on.
    ''' </summary>
    Sub DisableMenu()
        frmmain.mnu.Enabled = False
        TrayClick = False
    End Sub
    Sub EnableMenu()
        frmmain.mnu.Enabled = True
        TrayClick = True
    End Sub
    ''' <summary>
    ''' Maps a single letter of either case to 1 through 26, so "e" gives 5. Longer strings and
    ''' characters outside a to z give 0, so slot 0 of the lock arrays is shared by every unmapped
    ''' value.
    ''' </summary>
    Function CharIndex(ByVal a As String) As Integer
        Dim ci As Integer

        If a.Length > 1 Then
            Return 0
        End If
        a = a.ToLower
        Select Case a
            Case "a"
                ci = 1
            Case "b"
                ci = 2
            Case "c"
                ci = 3
            Case "d"
                ci = 4
            Case "e"
                ci = 5
            Case "f"
                ci = 6
            Case "g"
                ci = 7
            Case "h"
                ci = 8
            Case "i"
                ci = 9
            Case "j"
                ci = 10
            Case "k"
                ci = 11
            Case "l"
                ci = 12
            Case "m"
                ci = 13
            Case "n"
                ci = 14
            Case "o"
                ci = 15
            Case "p"
                ci = 16
            Case "q"
                ci = 17
            Case "r"
                ci = 18
            Case "s"
                ci = 19
            Case "t"
                ci = 20
            Case "u"
                ci = 21
            Case "v"
                ci = 22
            Case "w"
                ci = 23
            Case "x"
                ci = 24
            Case "y"
                ci = 25
            Case "z"
                ci = 26
        End Select
        CharIndex = ci
    End Function
    ''' <summary>
    ''' True when the machine Run key has a non-empty value for the program. A missing key or any
    ''' error gives False.
    ''' </summary>
    Function OnStart() As Boolean
        Dim h As RegistryKey
        Try
            h = Registry.LocalMachine.OpenSubKey("Software\microsoft\windows\currentversion\run\", False)
            If h.GetValue("Sunrise USB Shield", "") = "" Then
                OnStart = False
                Exit Function
            End If
            OnStart = True
        Catch
            OnStart = False
        End Try
    End Function
    ''' <summary>
    ''' AutoPlay counts as on only when all four policy values read as 0. A missing value reads as
    ''' "", which Val turns into 0, and a missing key or any error gives False.
    ''' </summary>
    Function AutoPlay() As Boolean
        Dim a As RegistryKey, b As RegistryKey
        Dim iAp(4) As Long
        Try
            a = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\", False)
            b = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\", False)
            Try
                iAp(0) = Val(a.GetValue("NoDriveAutoRun", ""))
                iAp(1) = Val(a.GetValue("NoDriveTypeAutoRun", ""))
                iAp(2) = Val(b.GetValue("NoDriveAutoRun", ""))
                iAp(3) = Val(b.GetValue("NoDriveTypeAutoRun", ""))
                If iAp(0) <> 0 Or iAp(1) <> 0 Or iAp(2) <> 0 Or iAp(3) <> 0 Then
                    Return False
                Else
                    Return True
                End If
            Catch
                Return False
            Finally
                a.Close()
                b.Close()
            End Try
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' When autorun.inf exists, its target binary is located and locked first, then the ini itself.
    ''' With automatic action on, both are unlocked and then deleted or renamed per cAction, and the
    ''' drive is immunized if that is enabled. atf records whether the file was present.
    ''' </summary>
    Sub LookAutorun(ByVal drive As String)
        Dim binf As String
        Try
            If DataExists(drive & "autorun.inf") Then
                atf = True
                jLog("ALERT: autorun.inf found")
                jLog("Looking for assosciate files...")
                binf = LocateBinary(drive & "autorun.inf")
                If DataExists(binf) Then
                    jLog("ASSOSCIATE FILE FOUND: " & binf)
                    LockBinFile(binf, CharIndex(sLeft(drive, 1)))
                    jLog(binf & " locked")
                Else
                    jLog("ASSOSCIATE FILE NOT FOUND")
                End If
                LockFile(drive & "autorun.inf", CharIndex(sLeft(drive, 1)))
                jLog(drive & "autorun.inf locked")
                jLog("Automatic Action: " & cAuto)
                If cAuto Then
                    If cAction = iAction.iDelete Then
                        jLog("Deleting autorun.inf...")
                        UnlockFile(drive & "autorun.inf", CharIndex(sLeft(drive, 1)))
                        SetAttr(drive & "autorun.inf", vbNormal)
                        Kill(drive & "autorun.inf")
                        If My.Computer.FileSystem.FileExists(binf) Then
                            jLog("Deleting assosciate files...")
                            UnlockBinFile(binf, CharIndex(sLeft(drive, 1)))
                            SetAttr(binf, vbNormal)
                            Kill(binf)
                        End If
                        jLog("Immunize Drive: " & cImmunity)
                        If cImmunity = True Then
                            jLog("Applying Vaccination for " & drive & "...")
                            Immunity.Immunize(drive)
                        End If
                    ElseIf cAction = iAction.iFreeze Then
                        jLog("Freezing autorun.inf...")
                        UnlockFile(drive & "autorun.inf", CharIndex(sLeft(drive, 1)))
                        SetAttr(drive & "autorun.inf", vbNormal)
                        SwapExtension(drive & "autorun.inf", True)
                        If My.Computer.FileSystem.FileExists(binf) Then
                            jLog("Freezing assosciate files...")
                            UnlockBinFile(binf, CharIndex(sLeft(drive, 1)))
                            SetAttr(binf, vbNormal)
                            SwapExtension(binf, True)
                        End If
                        If cImmunity = True Then
                            jLog("Applying Vaccination for " & drive & "...")
                            Immunity.Immunize(drive)
                        End If
                    End If
                End If
            Else
                atf = False
                jLog(drive & "autorun.inf not found")
            End If
        Catch
            jLog("Error on locking the autorun: " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the bitmap's icon handle in an Icon.
    ''' </summary>
    Function PictureToIcon(ByVal pic As Bitmap) As Icon
        With pic
            Dim n As IntPtr = .GetHicon
            PictureToIcon = System.Drawing.Icon.FromHandle(n)
        End With
    End Function
    ''' <summary>
    ''' Appends one line to Activity.log under the settings log path. The file is deleted first once
    ''' it exceeds 1000 KB (1,024,000 bytes), so the log restarts instead of growing without limit.
    ''' </summary>
    Sub WriteLog(ByVal d As String)
        Dim a As IO.FileInfo
        If DataExists(My.Settings.LogPath & "\Activity.log") Then
            a = My.Computer.FileSystem.GetFileInfo(My.Settings.LogPath & "\Activity.log")
            If (a.Length / 1024) > 1000 Then
                Kill(My.Settings.LogPath & "\Activity.log")
            End If
        End If
        Dim logStream As New FileStream(My.Settings.LogPath & "\Activity.log", FileMode.Append)
        Dim logWriter As New IO.StreamWriter(logStream)
        Try
            logWriter.WriteLine(d)
        Catch
            jLog("Error Occured: " & Err.Description, True)
        End Try
        logWriter.Close()
        logStream.Close()
        logWriter.Dispose()
        logStream.Dispose()
        a = Nothing
    End Sub
    Sub SetIcon(ByRef d As Form)
        d.Icon = frmmain.Icon
    End Sub
    Function IsAdmin() As Boolean
        Return My.User.IsInRole("Administrators")
    End Function
    ''' <summary>
    ''' The USBSTOR service Start value decides the result: 3 (demand start) means enabled, 4
    ''' (disabled) means disabled, and any other value is treated as enabled.
    ''' </summary>
    Public Function MassStorageEnabled() As Boolean
        Regkey = Registry.LocalMachine.OpenSubKey(Regpath, False)
        Gvalue = CInt(Regkey.GetValue("Start"))
        Try
            If Gvalue = 3 Then
                Return True
            ElseIf Gvalue = 4 Then
                Return False

            End If
            Return True
        Catch
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Reads WriteProtect under StorageDevicePolicies, where 1 means USB storage is mounted
    ''' read-only and 0 means writable.
    ''' </summary>
    Public Function MassStorageReadOnly() As Boolean
        RegKey2 = Registry.LocalMachine.OpenSubKey(ReadAndWriteRegPath, False)

        Try
            tvalue = CInt(RegKey2.GetValue("WriteProtect"))
            If tvalue = 1 Then
                Return True
            ElseIf tvalue = 0 Then
                Return False
            End If

        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Switches USB mass storage by setting the USBSTOR service Start value to 4 to block it or 3
    ''' to allow it. It usually affects devices attached after the change.
    ''' </summary>
    Public Sub EnableUSB(ByVal s As Boolean)
        If s = False Then
            rValue = 4
        Else
            rValue = 3
        End If

        Try
            Regkey = Registry.LocalMachine.OpenSubKey(Regpath, True)
            Regkey.SetValue("Start", rValue)

        Catch
            jLog("Error Occured: " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' CreateSubKey makes sure StorageDevicePolicies exists before the key is reopened for writing.
    ''' WriteProtect is then set to 1 or 0.
    ''' </summary>
    Public Sub ReadOnlyUSB(ByVal s As Boolean)
        If s = False Then
            rsvalue = 0
        Else
            rsvalue = 1
        End If


        Try
            RegKey2 = Registry.LocalMachine.OpenSubKey(ReadAndWriteRegPath2, True)
            RegKey2.CreateSubKey("StorageDevicePolicies")

            RegKey2 = Registry.LocalMachine.OpenSubKey(ReadAndWriteRegPath, True)
            RegKey2.SetValue("WriteProtect", rsvalue)

        Catch
            jLog("Error Occured: " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' The error goes to the console and is added to Crash.log in CrashPath; a failing write is
    ''' skipped.
    ''' </summary>
    Sub Crashlog(ByVal d As Microsoft.VisualBasic.ErrObject, ByVal e As System.Exception)
        On Error Resume Next
        jLog("Error Occured: " & e.Message, True)
        My.Computer.FileSystem.WriteAllText(My.Settings.CrashPath & "\Crash.log", Now & " " & e.ToString & vbNewLine, True)
    End Sub
    ''' <summary>
    ''' The argument is passed to DriveInfo, which accepts forms such as "E" or "E:\".
    ''' </summary>
    Function IsOptical(ByVal drv As String) As Boolean
        With My.Computer.FileSystem.GetDriveInfo(drv)
            If .DriveType = IO.DriveType.CDRom Then
                Return True
            Else
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' IsReady is false for a drive letter with no media, such as an empty card reader, so ScanData
    ''' stops early.
    ''' </summary>
    Function MediaExists(ByVal drv As String) As Boolean
        With My.Computer.FileSystem.GetDriveInfo(drv)
            Return .IsReady
        End With
    End Function
    ''' <summary>
    ''' Optical discs are only reported. All other volumes go through the full scan with the default
    ''' action argument.
    ''' </summary>
    Sub DeviceDetected(ByVal DriveLetter As String)
        If IsOptical(DriveLetter) Then
            MsgBalloon("Optical Disc Media Detected", "Sunrise", ToolTipIcon.Info)
        Else
            jLog("Scanning " & DriveLetter & "...")
            ScanData(DriveLetter)
        End If

    End Sub
    ''' <summary>
    ''' Each byte becomes two lower-case hex digits; for example, {&amp;H0A, &amp;HFF} gives "0aff".
    ''' </summary>
    Private Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sb As New System.Text.StringBuilder(arrInput.Length * 2)
        For i As Integer = 0 To arrInput.Length - 1
            sb.Append(arrInput(i).ToString("X2"))
        Next
        ByteArrayToString = sb.ToString.ToLower
        sb = Nothing
    End Function
    Function IsText(ByRef encoding__1 As Encoding, ByVal fileName As String, ByVal windowSize As Integer) As Boolean
        Return Nothing
    End Function
    ''' <summary>
    ''' Top-level folders with one-character names are handled here. A letter or digit name is only
    ''' unhidden. Any other single character is unhidden and renamed to "FILES-" plus the first 6
    ''' characters of a random sequence. The RECYCLER folder at the drive root is then deleted with
    ''' all its contents. All errors are ignored.
    ''' </summary>
    Sub FixDirectories(ByVal ipath As String)
        Dim folderName As String
        Dim folder As String
        For Each folder In Directory.GetDirectories(ipath)
            folderName = GetFileName(folder)
            Try
                If folderName.Length = 1 Then
                    If ValidChar(folderName) Then
                        If HiddenData(folder) Then
                            SetAttr(folder, vbNormal)
                        End If
                    Else
                        Try
                            SetAttr(folder, vbNormal)
                            My.Computer.FileSystem.RenameDirectory(folder, "FILES-" & Left(Immunity.CreateRandomSequence, 6))
                        Catch
                        End Try
                    End If
                End If
            Catch
            End Try
        Next
        Try
            If DirExists(Left(ipath, 1) & ":\RECYCLER") Then
                IO.Directory.Delete(Left(ipath, 1) & ":\RECYCLER", True)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Turns image num of the main form's image list into an Icon through its handle.
    ''' </summary>
    Function GetIcon(ByVal num As Integer) As Icon
        Dim b As Bitmap
        Dim c As Image = frmmain.ImageList1.Images(num)
        b = c
        Dim icoHandle As IntPtr = b.GetHicon
        GetIcon = System.Drawing.Icon.FromHandle(icoHandle)
        b.Dispose()
        c.Dispose()
    End Function
    ''' <summary>
    ''' Icons come from the file itself for exe and scr, otherwise from the extension's association.
    ''' Pixels are compared over the overlapping area; for example, 16x16 icons give 256 pixels, and
    ''' 160 equal pixels is 62.5 percent, which passes a threshold of 60. Any error gives False.
    ''' </summary>
    Function SameIcon(ByVal TargetFile As String, ByVal OrigFile As String, Optional ByVal Threshold As Double = 60) As Boolean
        Dim target As Bitmap
        Dim orig As Bitmap
        On Error GoTo a
        Application.DoEvents()
        If GetExtension(OrigFile).ToLower = "exe" Or GetExtension(OrigFile).ToLower = "scr" Then
            orig = ExtractIcon(OrigFile)
        Else
            orig = AssocIcon("." & GetExtension(OrigFile))
        End If
        If GetExtension(TargetFile).ToLower = "exe" Or GetExtension(TargetFile).ToLower = "scr" Then
            target = ExtractIcon(TargetFile)
        Else
            target = AssocIcon("." & GetExtension(TargetFile))
        End If

        Dim sameSource As Double
        Dim s1 As Long = Math.Min(orig.Width, target.Width)
        Dim s2 As Long = Math.Min(orig.Height, target.Height)
        Dim totalArea As Long = s2 * s1
        Dim sameArea As Long = 0

        Dim i As Integer, j As Integer
        For i = 0 To s1 - 1
            For j = 0 To s2 - 1
                Dim cl As Color = orig.GetPixel(i, j)
                If cl.Equals(target.GetPixel(i, j)) = True Then
                    sameArea = sameArea + 1
                End If
            Next j

        Next i
        sameSource = (CDbl(sameArea) / CDbl(totalArea)) * 100
        If sameSource < Threshold Then Return False
        Return True
a:
        Return False
    End Function
    ''' <summary>
    ''' Scaled to 16x16 so that SameIcon compares two icons of the same size.
    ''' </summary>
    Public Function ExtractIcon(ByVal iPath As String) As System.Drawing.Bitmap
        Dim fileIcon As System.Drawing.Icon
        fileIcon = System.Drawing.Icon.ExtractAssociatedIcon(iPath)
        Return fileIcon.ToBitmap.GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)
    End Function
    ''' <summary>
    ''' Checks run in order and stop at the first hit. A screensaver is always flagged when
    ''' ForceAction is on. A hidden file is flagged unless excepted. A file or folder named like the
    ''' path minus its last 4 characters (as "E:\Docs" for "E:\Docs.exe") flags the path, and that
    ''' item is queued in xHidden if hidden. Last comes the same-name check in DuplicateFile.
    ''' </summary>
    Sub AnalyzeFile(ByVal iPath As String, ByRef iFiles As Collection)
        Dim ext As String = GetExtension(iPath).ToLower
        If ext = "scr" Then
            If ForceAction = True Then
                iFiles.Add(iPath)
                Exit Sub
            End If
        End If
        If HiddenData(iPath) = True Then
            If FileExcepted(iPath) = False Then iFiles.Add(iPath)
            Exit Sub
        End If
        If DataExists(sLeft(iPath, (iPath.Length - 4))) = True Then
            iFiles.Add(iPath)
            If HiddenData(sLeft(iPath, iPath.Length - 4)) Then xHidden.Add(sLeft(iPath, iPath.Length - 4))
            Exit Sub
        End If
        If DirExists(sLeft(iPath, (iPath.Length - 4))) = True Then
            iFiles.Add(iPath)
            If HiddenData(sLeft(iPath, iPath.Length - 4)) Then xHidden.Add(sLeft(iPath, iPath.Length - 4))
            Exit Sub
        End If
        If DuplicateFile(iPath) = True Then
            If FileExcepted(iPath) = False Then iFiles.Add(iPath)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' With ForceAction on, every shortcut is flagged. Otherwise the same neighbour checks as
    ''' AnalyzeFile run first, then the target is resolved. An empty or URL target is ignored. A
    ''' runnable target flags the shortcut unless excepted. A hidden non-runnable target flags it
    ''' and queues the target for unhiding. A target that is not a full path is flagged.
    ''' </summary>
    Sub AnalyzeLnk(ByVal iPath As String, ByRef iFiles As Collection)
        Dim trgt As String
        If ForceAction = True Then
            iFiles.Add(iPath)
            Exit Sub
        End If
        If DataExists(sLeft(iPath, (iPath.Length - 4))) = True Then
            iFiles.Add(iPath)
            If HiddenData(sLeft(iPath, iPath.Length - 4)) Then xHidden.Add(sLeft(iPath, iPath.Length - 4))
            Exit Sub
        End If
        If DirExists(sLeft(iPath, (iPath.Length - 4))) = True Then
            iFiles.Add(iPath)
            If HiddenData(sLeft(iPath, iPath.Length - 4)) Then xHidden.Add(sLeft(iPath, iPath.Length - 4))
            Exit Sub
        End If
        If DuplicateFile(iPath) = True Then
            If FileExcepted(iPath) = False Then iFiles.Add(iPath)
            Exit Sub
        End If
        trgt = modMain.FollowShortcut(iPath)
        If trgt = "" Then Exit Sub
        If IsURL(trgt) = True Then Exit Sub
        If ValidPath(trgt) = True Then
            If IsExecutable(trgt) = True Then
                If FileExcepted(iPath) = False Then iFiles.Add(iPath)
            Else
                If HiddenData(trgt) Then
                    iFiles.Add(iPath)
                    xHidden.Add(trgt)
                End If
                Exit Sub
            End If
        Else
            iFiles.Add(iPath)
        End If
    End Sub
    ''' <summary>
    ''' Exception entries take the form "name|md5". A file is excepted only when its name matches
    ''' ignoring case, its size in ToMb units is at most MaxFileSize, and its MD5 matches. The hash
    ''' is computed only after the cheaper checks pass.
    ''' </summary>
    Function FileExcepted(ByVal filename As String) As Boolean
        Dim a() As String
        FileExcepted = False
        For Each c As String In My.Settings.FileException
            a = Split(c, "|")
            If a.Length > 1 Then
                If a(0).ToLower = GetFileName(filename).ToLower AndAlso ToMb(FileData(filename).Length) <= My.Settings.MaxFileSize Then
                    If GetMD5(filename).ToLower = a(1).ToLower Then FileExcepted = True : Exit For
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Divides by 1,024,000 rather than 1,048,576; for example, 2,048,000 bytes gives 2.0.
    ''' </summary>
    Function ToMb(ByVal bytes As Long) As Double
        Return bytes / 1024000.0
    End Function
    Function FileData(ByVal path As String) As IO.FileInfo
        Dim d As New IO.FileInfo(path)
        Return d
    End Function
    ''' <summary>
    ''' Tests the Hidden bit of the folder's attributes.
    ''' </summary>
    Function HiddenDirectory(ByVal path As String) As Boolean
        Dim dirit As New IO.DirectoryInfo(path)
        Dim attr As System.IO.FileAttributes = IO.File.GetAttributes(dirit.FullName)
        If (attr And FileAttributes.Hidden) = FileAttributes.Hidden Then
            Return True
        Else
            Return False
        End If
    End Function
    Function HiddenFile(ByVal path As String) As Boolean
        Dim fileIt As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(path)
        Dim attr As System.IO.FileAttributes = fileIt.Attributes
        If (attr And FileAttributes.Hidden) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Looks at the character code of the first character and accepts A to Z, a to z and 0 to 9.
    ''' The result is returned as a String, which callers use as a Boolean.
    ''' </summary>
    Function ValidChar(ByVal str As Object) As String
        Dim a As String = Asc(str)
        If a >= 65 And a <= 90 Then
            Return True
        ElseIf a >= 97 And a <= 122 Then
            Return True
        ElseIf a >= 48 And a <= 57 Then
            Return True
        Else
            Return False
        End If
    End Function
End Module
