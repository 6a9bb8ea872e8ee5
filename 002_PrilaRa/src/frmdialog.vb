' Shows a list of suspicious file paths and lets the user delete or "freeze" the selected ones,
' recording a per-file result in the list. GetFile fills the list, and each button stores the
' chosen action in PaC before calling DisinfectData, which reads that field for every selected
' item. After the per-file pass, DisinfectData optionally unhides files and then runs directory
' repair on CurDrive, so CurrentDrive should be set before either button is pressed. Loading
' disables the main menu and closing re-enables it.
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmdialog
    Dim ls As ListViewItem
    Dim PaC As modMain.iAction
    Dim CurDrive As String
    Private Sub frmdialog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        modMain.EnableMenu()
        modMemory.ManageMemory()
    End Sub

    Private Sub frmdialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modMain.DisableMenu()
        modMain.SetIcon(Me)
        ' Keeps the selected rows highlighted after focus moves to the Delete or Freeze buttons,
        ' so the user can still see what will be processed.
        lst.HideSelection = False
        modMemory.ManageMemory()
    End Sub

#Region "Tubing"
    Property CurrentDrive
        Get
        End Get
        Set(ByVal value)
            CurDrive = value
        End Set
    End Property

    ''' <summary>
    ''' The Collection is read 1-based. Each path gets image 2 as its pending state, later replaced
    ''' by 1 (deleted), 3 (frozen) or 0 (failed).
    ''' </summary>
    Sub GetFile(ByRef d As Collection)
        For i As Integer = 1 To d.Count
            ls = lst.Items.Add(d.Item(i).ToString())
            ' Creates the status column up front; DisinfectData writes to SubItems(1), and both
            ' its Try and Catch branches would fail without it.
            ls.SubItems.Add(" ")
            ls.ImageIndex = 2
        Next
    End Sub

    Private Sub cmddel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddel.Click
        If lst.SelectedItems.Count = 0 Then
            MsgBox("Please select file", MsgBoxStyle.Exclamation, "Oops!")
            Exit Sub
        End If
        jLog("Dialog >> Deleting Suspicious Files...", False)
        PaC = iAction.iDelete
        DisinfectData()
        modMemory.ManageMemory()
    End Sub

    Private Sub cmdfreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdfreeze.Click
        If lst.SelectedItems.Count = 0 Then
            MsgBox("Please select file", MsgBoxStyle.Exclamation, "Oops!")
            Exit Sub
        End If
        jLog("Dialog >> Freezing Suspicious Files...", False)
        PaC = iAction.iFreeze
        DisinfectData()
        modMemory.ManageMemory()
    End Sub

    ''' <summary>
    ''' Each selected file that reports as locked is unlocked first, trying UnlockFile and falling
    ''' back to UnlockBinFile. Its attributes are then reset to Normal so read-only or hidden files
    ''' can be removed or renamed, and any failure is shown on that row alone.
    ''' </summary>
    Sub DisinfectData()
        For i As Integer = 0 To lst.SelectedItems.Count - 1
            ls = lst.SelectedItems(i)
            If PaC = iAction.iDelete Then
                If IsFileLock(ls.Text) Then
                    Try
                        ' Passes the first character of the path, which is the drive letter for a
                        ' path like "E:\x.exe".
                        UnlockFile(ls.Text, CharIndex(sLeft(ls.Text, 1)))
                    Catch
                        UnlockBinFile(ls.Text, CharIndex(sLeft(ls.Text, 1)))
                    Finally

                    End Try
                End If
                Try
                    SetAttr(ls.Text, FileAttribute.Normal)
                    Kill(ls.Text)
                    ls.SubItems(1).Text = "Deleted"
                    ls.ImageIndex = 1
                Catch ex As Exception
                    ls.SubItems(1).Text = "Delete Failed"
                    ls.ImageIndex = 0
                End Try
            ElseIf PaC = iAction.iFreeze Then
                If IsFileLock(ls.Text) Then
                    Try
                        UnlockFile(ls.Text, CharIndex(sLeft(ls.Text, 1)))
                    Catch
                        UnlockBinFile(ls.Text, CharIndex(sLeft(ls.Text, 1)))
                    Finally

                    End Try
                End If
                Try
                    SetAttr(ls.Text, FileAttribute.Normal)
                    modMain.SwapExtension(ls.Text, True)
                    ls.SubItems(1).Text = "Frozen"
                    ls.ImageIndex = 3
                Catch ex As Exception
                    ls.SubItems(1).Text = "Freeze Failed"
                    ls.ImageIndex = 0
                End Try

            End If

            If chkunhide.Checked Then
                Try
                    ' Strips the last four characters to reach the name without an extension such
                    ' as ".exe". For example, "E:\photos.exe" becomes "E:\photos". Any error is
                    ' ignored.
                    SetAttr(sLeft(ls.Text, ls.Text.Length - 4), FileAttribute.Normal)
                Catch
                End Try
            End If
        Next
        If chkunhide.Checked Then
            UnhideFiles()
        End If

        jLog("Dialog >> Deleting Other Suspicious Files...", False)
        ' Runs once per button press rather than once per file, and only on the drive stored
        ' through CurrentDrive.
        modMain.FixDirectories(CurDrive)
        If ForceAction = True Then
            UnhideAllFilesAndFolder(CurDrive)
        End If
    End Sub
#End Region

    Private Sub frmselect_Click(sender As System.Object, e As System.EventArgs) Handles frmselect.Click
        ' Focuses the list first so the selection that follows is drawn as active.
        lst.Focus()
        For Each Items As ListViewItem In lst.Items
            Items.Selected = True
        Next
    End Sub

    Private Sub cmdunselect_Click(sender As Object, e As EventArgs) Handles cmdunselect.Click
        For Each Items As ListViewItem In lst.Items
            Items.Selected = False
        Next
    End Sub
End Class
