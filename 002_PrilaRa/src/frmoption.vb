''' <summary>
''' Options dialog that loads the shared option variables and My.Settings into its controls and
''' writes them back only when OK is pressed. Load disables the main menu and FormClosed re-enables
''' it, so every way of closing restores it. The two USB mass-storage checkboxes act at once, after
''' an admin check, whether or not OK is pressed later. The exception list is kept in two parallel
''' list boxes, names and MD5 hashes matched by index, and is stored in settings as "name|hash"
''' strings.
''' </summary>
Public Class frmoption

    ''' <summary>
    ''' The shared variables are updated first and then copied into My.Settings, so the running
    ''' program and the saved settings hold the same values. Closing afterwards raises FormClosed,
    ''' which re-enables the menu.
    ''' </summary>
    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        cAuto = optauto.Checked
        cImmunity = chkimmune.Checked
        cUnhide = chkunhide.Checked
        wLog = chkwrite.Checked
        ForceAction = chkforce.Checked

        ' If neither option is checked, cAction keeps its previous value.
        If optdelete.Checked = True Then
            cAction = iAction.iDelete
        ElseIf optfreeze.Checked Then
            cAction = iAction.iFreeze

        End If

         With My.Settings
            .AutoAction = cAuto
            .UnHide = cUnhide
            .Immunity = cImmunity
            .LogData = wLog
            .Action = cAction
            .LogPath = txtpath.Text
            .ForceAction = ForceAction
            .MaxFileSize = tbfilesize.Value
            .SchedMinutes = trkmin.Value
            ' Saves the option values now; SaveExFiles saves again after rebuilding the exception
            ' list.
            .Save()

        End With

        SaveExFiles()
        Me.Close()
     
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Me.Close()

    End Sub
    Private Sub frmoption_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenu()

    End Sub
    ''' <summary>
    ''' The flags come from the shared variables, while the interval, size limit and log path are
    ''' read straight from My.Settings.
    ''' </summary>
    Private Sub frmoption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisableMenu()
        SetIcon(Me)
        chkwrite.Checked = wLog
        chkimmune.Checked = cImmunity
        chkunhide.Checked = cUnhide
        chkforce.Checked = ForceAction

        ' The log path controls are usable only while logging is on, matching chkwrite_Click.
        txtpath.Enabled = wLog
        cmdbrowse.Enabled = wLog
        trkmin.Value = My.Settings.SchedMinutes
        ' A value of 0 shows "Disabled"; 15 shows "15 minute(s)", the same format trkmin_Scroll
        ' uses.
        If My.Settings.SchedMinutes = 0 Then
            lblmin.Text = "Disabled"
        Else
            lblmin.Text = My.Settings.SchedMinutes & " minute(s)"
        End If

        tbfilesize.Value = My.Settings.MaxFileSize
        lblfsize.Text = My.Settings.MaxFileSize

        ' The action groups are enabled only in automatic mode.
        If cAuto = True Then
            optauto.Checked = True
            grpdo.Enabled = True
            grpadd.Enabled = True
        Else
            optshow.Checked = True
            grpdo.Enabled = False
            grpadd.Enabled = False
        End If

        If cAction = iAction.iDelete Then
            optdelete.Checked = True
        ElseIf cAction = iAction.iFreeze Then
            optfreeze.Checked = True
        End If

        txtpath.Text = My.Settings.LogPath

        ' If these assignments change a checkbox's state, its CheckedChanged handler runs during
        ' load and applies the USB setting.
        chkdisable.Checked = Not MassStorageEnabled()
        chkreadonly.Checked = MassStorageReadOnly()

        LoadExFiles()

    End Sub

    Private Sub optauto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If optauto.Checked = False Then
            grpdo.Enabled = False
            grpadd.Enabled = False
        End If

    End Sub

    Private Sub optshow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If optshow.Checked = True Then
            grpdo.Enabled = False
            grpadd.Enabled = False
        Else
            grpdo.Enabled = True
            grpadd.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' A checked box means storage is disabled, so EnableUSB gets the inverse. With admin rights
    ''' this takes effect immediately, and Cancel does not undo it.
    ''' </summary>
    Private Sub chkdisable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdisable.CheckedChanged
        Dim oldStatus As Boolean = chkdisable.Checked
        If IsAdmin() = True Then
            EnableUSB(Not chkdisable.Checked)
        Else
            MsgBox("Please login as administrator disable USB mass storage.", MsgBoxStyle.Exclamation, "Privilege Required")
            chkdisable.Checked = oldStatus
        End If
    End Sub

    ''' <summary>
    ''' With admin rights the read-only state is applied immediately and is not tied to OK or
    ''' Cancel.
    ''' </summary>
    Private Sub chkreadonly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkreadonly.CheckedChanged
        Dim oldStatus As Boolean = chkreadonly.Checked
        If IsAdmin() = True Then
            ReadOnlyUSB(chkreadonly.Checked)
        Else
            MsgBox("Please login as administrator disable USB mass storage.", MsgBoxStyle.Exclamation, "Privilege Required")
            chkreadonly.Checked = oldStatus
        End If
    End Sub

    ''' <summary>
    ''' The path changes only when the folder dialog is confirmed.
    ''' </summary>
    Private Sub cmdbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbrowse.Click
        If dlgbrowse.ShowDialog() = DialogResult.OK Then txtpath.Text = dlgbrowse.SelectedPath

    End Sub

    Private Sub chkwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkwrite.Click
        txtpath.Enabled = chkwrite.Checked
        cmdbrowse.Enabled = chkwrite.Checked

    End Sub

    Private Sub cmdscanbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkwrite.CheckedChanged

    End Sub

    Private Sub chkscan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkscan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Selecting optshow clears optauto, which also raises this handler, so the groups track
    ''' automatic mode both ways.
    ''' </summary>
    Private Sub optauto_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optauto.CheckedChanged
        grpdo.Enabled = optauto.Checked
        grpadd.Enabled = optauto.Checked
    End Sub

    ''' <summary>
    ''' The notice appears only when strict mode is switched on, not when it is switched off.
    ''' </summary>
    Private Sub chkforce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkforce.Click
        If chkforce.Checked = True Then
            MsgBox("Enabling strict mode means: " & vbNewLine & vbNewLine & "* All LNK files and SCR files considered as threat upon detection." & vbNewLine & "* All hidden files and folders will unhide.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Notice")

        End If

    End Sub

    ''' <summary>
    ''' Each entry splits at "|", so "a.exe|abc" puts the name in the first element and the hash in
    ''' the second. An empty hash is shown as a single space so both lists keep equal counts. An
    ''' entry with no "|" fails on the second index and jumps to errout, which logs the error and
    ''' stops.
    ''' </summary>
    Sub LoadExFiles()
        Dim getarray() As String
        Dim getitem As String

        lstexcept.Items.Clear()

        On Error GoTo errout

        For Each getitem In My.Settings.FileException
            getarray = getitem.Split("|")
            lstexcept.Items.Add(getarray(0))
            If getarray(1).Length = 0 Then
                lsthash.Items.Add(" ")
            Else
                lsthash.Items.Add(getarray(1))
            End If

        Next
        Exit Sub
errout:
        jLog(Err.Description, False)
    End Sub
    ''' <summary>
    ''' Rebuilds the stored list from scratch, joining each name with the hash at the same index.
    ''' This relies on both list boxes having the same number of items.
    ''' </summary>
    Sub SaveExFiles()
        Dim excounter As Long
        My.Settings.FileException.Clear()
        Console.WriteLine("Saving Exception List")
        For excounter = 0 To lstexcept.Items.Count - 1
            My.Settings.FileException.Add(lstexcept.Items.Item(excounter).ToString + "|" + lsthash.Items.Item(excounter).ToString)

        Next

        My.Settings.Save()

    End Sub


    ''' <summary>
    ''' Only executable and script types are offered. A cancelled dialog leaves FileName empty and
    ''' exits early.
    ''' </summary>
    Private Sub cmdadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdadd.Click
        Dim FileName As String
        OpenFileDialog1.InitialDirectory = WinDrive()
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DereferenceLinks = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select File"
        OpenFileDialog1.Filter = "Application (*.exe,*.com,*.cmd,*.vbs,*.scr,*.bat,*.pif)|*.exe;*.com;*.cmd;*.vbs;*.scr;*.bat;*.pif"

        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName.Length = 0 Then
            Exit Sub

        End If

        ' A file whose ToMb size exceeds MaxFileSize is rejected before it is hashed.
        If ToMb(FileData(OpenFileDialog1.FileName).Length) > My.Settings.MaxFileSize Then
            MsgBox("File size too large", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        FileName = GetFileName(OpenFileDialog1.FileName)
        Dim FileHash As String = GetMD5(OpenFileDialog1.FileName)

        If FileName.Length = 0 Then
            Exit Sub
        End If
        ' The name and hash are added together so their indexes stay paired.
        lstexcept.Items.Add(FileName)
        lsthash.Items.Add(FileHash)

    End Sub

    ''' <summary>
    ''' The same index is removed from both lists to keep the pairing. On Error Resume Next lets
    ''' removal continue when lsthash has no item at that index.
    ''' </summary>
    Private Sub cmdremove_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdremove.Click
        Dim myselect As Long
        myselect = lstexcept.SelectedIndex
        If myselect < 0 Then Exit Sub
        lstexcept.Items.RemoveAt(myselect)
        On Error Resume Next
        lsthash.Items.RemoveAt(myselect)

    End Sub

    Private Sub chkforce_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkforce.CheckedChanged
        

    End Sub

    ''' <summary>
    ''' Uses the same label format as Load. The value is stored only when OK is pressed.
    ''' </summary>
    Private Sub trkmin_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkmin.Scroll
        lblmin.TextAlign = ContentAlignment.MiddleRight

        If trkmin.Value = 0 Then
            lblmin.Text = "Disabled"
        Else
            lblmin.Text = trkmin.Value & " minute(s)"
        End If
    End Sub

    ''' <summary>
    ''' Shows the raw trackbar value, which SaveExFiles' caller stores as MaxFileSize on OK.
    ''' </summary>
    Private Sub tbfilesize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbfilesize.Scroll
        lblfsize.Text = tbfilesize.Value
    End Sub
End Class
