' Lists the machine's non-optical drives and lets the user immunize a drive or cancel its
' immunization through the Immunity module. LoadDrive rebuilds the combo box and adds " -
' Immunized!" to drives that already pass CheckForImmunity. Selecting an entry enables only the
' button that fits that state. After either action the form clears the choice, disables both
' buttons and reloads the list.
Imports System.Windows.Forms

Public Class frmimmune
    Dim colDrv As Collection
    Public Function ListAllDrives() As String()
        Dim sDir As String()
        sDir = IO.Directory.GetLogicalDrives
        Return sDir
    End Function

    Public Sub LoadDrive()
        cbodrv.Items.Clear()
        For Each drv As String In ListAllDrives()
            If IsOptical(drv) = False Then
                If Immunity.CheckForImmunity(drv) = False Then
                    cbodrv.Items.Add(drv)
                Else
                    cbodrv.Items.Add(drv & " - Immunized!")
                End If
            End If

        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' sLeft(..., 3) reduces an entry such as "E:\ - Immunized!" to "E:\" for the existence
        ' check. The full combo text is still what gets passed to the Immunity calls.
        If My.Computer.FileSystem.DirectoryExists(sLeft(cbodrv.Text, 3)) = False Then
            MsgBox("Media not exists", MsgBoxStyle.Exclamation, "Oops!")
        Else
            If Immunity.CheckForImmunity(cbodrv.Text) = False Then
                Try
                    If Immunity.Immunize(cbodrv.Text) = True Then
                        MsgBox("Immunization Successful!", MsgBoxStyle.Information, "Success!")
                    Else
                        MsgBox("Cannot immunize the drive!" & vbNewLine & "Check your drive and try again", MsgBoxStyle.Exclamation, "Immunization Failed!")
                    End If
                Catch Ex As Exception
                    Console.WriteLine(Ex.Message)
                End Try
            End If
            ' Clearing the text and disabling both buttons forces a fresh selection against the
            ' reloaded list before another action can run.
            cbodrv.Text = ""
            LockButton()
            LoadDrive()

        End If
        End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If My.Computer.FileSystem.DirectoryExists(sLeft(cbodrv.Text, 3)) = False Then
            MsgBox("Media not exists", MsgBoxStyle.Exclamation, "Oops!")
        Else
            If Immunity.CheckForImmunity(cbodrv.Text) = True Then
                Try
                    If Immunity.CancelImmunization(cbodrv.Text) = True Then
                        MsgBox("De-Immunization Successful!", MsgBoxStyle.Information, "Success!")
                    Else
                        MsgBox("Cannot De-Immunize the drive" & vbNewLine & "It might be vaccinated by other drive vaccination software", MsgBoxStyle.Exclamation, "Cancel Immunity Failed!")
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End If
            cbodrv.Text = ""
            LoadDrive()
            LockButton()
        End If
    End Sub
    Private Sub cbodrv_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbodrv.SelectedIndexChanged
        ' InStr returns the position of "-", so any non-zero result counts as True. Only the " -
        ' Immunized!" suffix added by LoadDrive is expected to supply that dash, which is what
        ' selects the de-immunize button.
        If InStr(cbodrv.Text, "-") Then
            Button2.Enabled = False
            Button1.Enabled = True
        Else
            Button2.Enabled = True
            Button1.Enabled = False
        End If
    End Sub

    Private Sub frmimmune_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        modMain.EnableMenu()
        colDrv = Nothing
    End Sub

    Private Sub frmimmune_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDrive()
        modMain.DisableMenu()
        modMain.SetIcon(Me)
    End Sub
    Public Sub LockButton()
        Button1.Enabled = False
        Button2.Enabled = False

    End Sub
End Class
