' Guards a drive against autorun files by putting a folder named Autorun.inf in its root, which
' keeps a file of that name from being created there. Immunize builds the folder with a readme, an
' eight-digit hex SIG.frz and an empty DNA_Dir subfolder, then marks it read-only, system and
' hidden. CheckForImmunity treats the drive as protected when SIG.frz exists or Autorun.inf is a
' directory. CancelImmunization checks SIG.frz with ValidSigFile before DeleteImmunity strips the
' attributes and removes the pieces in reverse order.
Imports System.IO

Module Immunity
    Private i As Integer
    Public ImmunizedFolderName As String
    Public Function Immunize(ByVal Dl As String) As Boolean
        ' Only the root is kept, so "E:\data\x.txt" becomes "E:\", and every later path is built
        ' by direct concatenation onto it.
        Dl = Left$(Dl, 3)
        On Error GoTo Canc
        ' An already protected drive counts as a failure and returns False without touching
        ' anything.
        If CheckForImmunity(Dl) Then GoTo canc
        Dim Fn As String = Dl & "Autorun.inf"
        ' An existing Autorun.inf file is deleted first, because MkDir can't create a folder with
        ' the same name.
        If DataExists(Fn) And IsDir(Fn) = False Then
            My.Computer.FileSystem.DeleteFile(Fn)
        End If
        MkDir(Fn)
        MakeReadMe(Fn)
        MakeSequence(Fn)
        MkDir(Fn & "\DNA_Dir")
        ' The folder's attributes are set only after all of its contents have been written.
        SetAttr(Fn, vbReadOnly + vbSystem + vbHidden)
        Return True
Canc:
        Return False
    End Function

    Public Function CancelImmunization(ByVal Dl As String) As Boolean
        Dim I As String
        On Error GoTo canc
        Dl = Left$(Dl, 3)
        ' A SIG.frz that is missing or not exactly eight characters triggers the confirmation
        ' prompt.
        If ValidSigFile(Dl & "autorun.inf\SIG.frz") = False Then
            I = MsgBox("The SIG file has been modified." & vbCrLf & _
                    "Sunrise may not be able to De-Immunize it" & vbCrLf & _
                    "Do you still want to give a try?" & vbCrLf & _
                    "Success isn't guranteed", MsgBoxStyle.YesNo + MsgBoxStyle.Critical)
            ' Answering No falls through to Canc, so the result is False.
            If I = vbYes Then Return DeleteImmunity(Dl)
        Else
            Return DeleteImmunity(Dl)
        End If
Canc:
        Return False
    End Function

    Public Function CheckForImmunity(ByVal DLetter As String) As Boolean
        DLetter = Left$(DLetter, 3)
        ' A drive counts as protected here even if Autorun.inf isn't a directory, as long as the
        ' SIG path exists.
        If DataExists(DLetter & "autorun.inf\sig.frz") = True Then Return True
        If DataExists(DLetter & "autorun.inf") = True And _
            IsDir(DLetter & "autorun.inf") = True Then
            Return True
        Else
            Return False
        End If

    End Function
    Sub MakeSequence(ByVal FN As String)
        Dim s As String = CreateRandomSequence()
        My.Computer.FileSystem.WriteAllText(FN & "\SIG.FRZ", s, False)
        SetAttr(FN & "\sig.frz", vbReadOnly + vbSystem + vbHidden)
    End Sub
    Public Function CreateRandomSequence() As String
        Dim R1 As String
        Dim R2 As String
        Dim R3 As String
        Dim R4 As String
        Dim R5 As String
        Dim R6 As String
        Dim R7 As String
        Dim R8 As String

        Randomize()
        ' Each digit comes from Int(Rnd()*16), which gives 0 to 15, so Hex yields one character
        ' from "0" to "F" and the result is always eight characters long.
        R1 = Hex(Int(Rnd() * 16))
        R2 = Hex(Int(Rnd() * 16))
        R3 = Hex(Int(Rnd() * 16))
        R4 = Hex(Int(Rnd() * 16))

        R5 = Hex(Int(Rnd() * 16))
        R6 = Hex(Int(Rnd() * 16))
        R7 = Hex(Int(Rnd() * 16))
        R8 = Hex(Int(Rnd() * 16))
        Dim Sess As String
        Sess = R1 & R2 & R3 & R4 & R5 & R6 & R7 & R8
        Return Sess
    End Function
    Function ValidSigFile(ByVal path As String) As Boolean
        Dim s As String
        If DataExists(path) = False Then Return False
        s = My.Computer.FileSystem.ReadAllText(path)
        ' The only check is that the length matches the eight characters CreateRandomSequence
        ' writes; the content itself isn't compared.
        If Len(s) = 8 Then
            Return True
        Else
            Return False
        End If
    End Function
    Sub MakeReadMe(ByVal FN As String)
        Dim s As String
        s = "This Immunized folder has been created By Sunrise " & My.Application.Info.Version.ToString _
            & " " & vbCrLf & "This can only be removed by same program." & vbCrLf & _
            "CAUTION!!! Don't Remove SIG.frz File!!!!!!!"
        My.Computer.FileSystem.WriteAllText(FN & "\Sunrise_Readme.txt", s, False)
    End Sub

    Public Function DeleteImmunity(ByVal Dl As String) As Boolean
        On Error GoTo fals
        Dl = Left$(Dl, 3)
        Dim d As String
        d = Dl & "autorun.inf"

        ' DNA_Dir is removed first, because RmDir only deletes an empty folder, and Autorun.inf
        ' must be empty by the last step.
        SetAttr(d & "\DNA_Dir", vbNormal)
        RmDir(d & "\DNA_Dir")
        If DataExists(d & "\Sunrise_readme.txt") = True Then
            SetAttr(d & "\Sunrise_readme.txt", vbNormal)
            My.Computer.FileSystem.DeleteFile(d & "\Sunrise_readme.txt")
        End If
        If DataExists(d & "\Sig.frz") = True Then
            SetAttr(d & "\Sig.frz", vbNormal)
            My.Computer.FileSystem.DeleteFile(d & "\sig.frz")
        End If
        ' Attributes are reset to normal before each removal, since read-only or system flags can
        ' block deletion. Any other file left inside makes the final RmDir fail, so the error is
        ' logged and the result is False.
        SetAttr(d, vbNormal)
        RmDir(d)
        Return True
fals:
        Console.WriteLine("Error Occured: " & Err.Description)
        Return False
    End Function
End Module
