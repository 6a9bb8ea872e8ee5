' A form that lists the hidden folders and files found directly inside one chosen folder and
' clears the attributes of the ones the user selects. It disables the menu on load and re-enables
' it on close. ListData fills the list, and tbunhide_Click reads the full path stored in each
' selected row before rescanning.
Imports System.IO
Public Class frmunhide
    ''' <summary>
    ''' Holds the list row most recently added by ListData or read by tbunhide_Click.
    ''' </summary>
    Dim ls As ListViewItem
    Private Sub frmunhide_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenu()
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call DisableMenu()
        Call SetIcon(Me)
        lvfiles.HideSelection = False
    End Sub
    ''' <summary>
    ''' When the path box is empty, this only asks for a folder and returns, so a second scan is
    ''' needed. It reads only the folder's direct children, not subfolders. Passing False for
    ''' PromptUsr suppresses the "none found" message.
    ''' </summary>
    Public Sub ListData(ByVal drive As String, Optional ByVal PromptUsr As Boolean = True)
        If tbpath.Text = "" Then
            With FolderBrowserDialog1
                .Description = "Please select folder to scan"
                .ShowDialog()
                tbpath.Text = .SelectedPath
            End With
            Exit Sub
        End If
        ' The list is cleared before the existence check, so a missing folder also leaves it
        ' empty.
        lvfiles.Items.Clear()
        If My.Computer.FileSystem.DirectoryExists(drive) = False Then
            MsgBox("Media not exists!", MsgBoxStyle.Exclamation, "Oops!")
        Else
            Dim sFolder, sFile As String
            For Each sFolder In Directory.GetDirectories(drive)
                If HiddenData(sFolder) Then
                    ' Folders get image 1 and files image 0, and sub-item 1 keeps the full path
                    ' that tbunhide_Click passes to SetAttr.
                    ls = lvfiles.Items.Add(GetFileName(sFolder), 1)
                    ls.SubItems.Add(sFolder)
                End If
            Next
            For Each sFile In Directory.GetFiles(drive)
                If HiddenData(sFile) Then
                    ls = lvfiles.Items.Add(GetFileName(sFile), 0)
                    ls.SubItems.Add(sFile)
                End If
            Next
            ' For example, two hidden folders and three hidden files give "5 Items Found".
            tbstat.Text = lvfiles.Items.Count & " Items Found"
            If PromptUsr = True Then
                If lvfiles.Items.Count = 0 Then
                    MsgBox("No hidden files and folders found", MsgBoxStyle.Exclamation, "")
                End If
            End If
        End If
    End Sub
    Private Sub tbbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbrowse.Click
        With FolderBrowserDialog1
            .Description = "Please select folder to scan"
            If .ShowDialog() = DialogResult.OK Then tbpath.Text = .SelectedPath
        End With
    End Sub

    Private Sub tbscan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbscan.Click
        Call ListData(tbpath.Text)
    End Sub

    Private Sub tbselectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbselectall.Click
        ' The list takes focus so that the selection is visible at once.
        lvfiles.Focus()
        For Each LIT As ListViewItem In lvfiles.Items
            LIT.Selected = True
        Next
    End Sub

    Private Sub tbunselectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbunselectall.Click
        For Each LIT As ListViewItem In lvfiles.Items
            LIT.Selected = False
        Next
    End Sub

    Private Sub tbunhide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbunhide.Click
        If lvfiles.SelectedItems.Count = 0 Then
            MsgBox("Please select items", MsgBoxStyle.Exclamation, "Oops!")
        Else
            For Ctr As Integer = 0 To lvfiles.SelectedItems.Count - 1
                ls = lvfiles.SelectedItems(Ctr)
                Try
                    ' Setting Normal replaces all attribute flags, not just the hidden one. Any
                    ' failure is ignored, so the remaining items are still processed.
                    SetAttr(ls.SubItems.Item(1).Text, FileAttribute.Normal)
                Catch ex As Exception

                End Try
            Next
            Call FixDirectories(tbpath.Text)
            ' The list is rescanned without the prompt, so it shows only what is still hidden.
            Call ListData(tbpath.Text, False)
            MsgBox("Unhide Complete", MsgBoxStyle.Information, "Oops!")
        End If
    End Sub

    Private Sub lvfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvfiles.SelectedIndexChanged
    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub
End Class
