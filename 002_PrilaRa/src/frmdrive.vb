' Dialog for picking a drive and scanning it. On load it fills the drive combo box with
' non-optical drives and disables the menu, which is re-enabled when the form closes. OK checks
' the path, calls TabulateFiles, then either reports no threat or hands the drive and results to
' frmdialog.
Imports Microsoft.Win32
Public Class frmdrive

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmdrive_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        EnableMenu()

    End Sub

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadDrive()
        DisableMenu()
        SetIcon(Me)

    End Sub

    Function ListAllDrives() As String()

        ' Drive roots come back as strings such as "C:\".
        Dim d() As String = IO.Directory.GetLogicalDrives()
        Return d

    End Function

    Sub LoadDrive()

        Dim d() As String
        d = ListAllDrives()
        For Each x As String In d

            ' Optical drives are never added, so the combo box lists only drives for which
            ' IsOptical is false.
            If Not IsOptical(x) Then

                cbodrv.Items.Add(x)

            End If
        Next


    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click

        ' The text may be typed in or empty, so its existence is checked before scanning.
        If Not My.Computer.FileSystem.DirectoryExists(cbodrv.Text) Then

            MsgBox("Media not exists", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Oops!")
            Exit Sub

        End If

        Try


            Dim c As Collection = TabulateFiles(cbodrv.Text, True)

            If c.Count = 0 Then

                MsgBox("No Threat Found!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Good News!")
                Exit Sub

            End If

            ' This form closes only after frmdialog has the drive and collection; an exception
            ' leaves it open with the reason shown.
            frmdialog.Show()

            frmdialog.CurrentDrive = cbodrv.Text


            frmdialog.GetFile(c)
            Close()

        Catch ex As Exception

            MsgBox("Unable to scan the drive" & vbCrLf & "Reason: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Oops!")


        End Try


    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Me.Close()
    End Sub


End Class
