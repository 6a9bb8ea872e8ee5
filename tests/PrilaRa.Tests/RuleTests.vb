Imports Microsoft.Win32
Imports PrilaRa

''' <summary>
''' The rules the features rest on, grouped.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub LocateBinaryTakesTheFirstKeyInOrderAndBuildsThePath()
        Dim inf As String = NewFolder() & "/autorun.inf"
        ' OPEN is found even though it comes second and is upper-cased, so "open" outranks
        ' shell\open\command whatever their order in the file.
        IO.File.WriteAllText(inf, "[AutoRun]" & vbCrLf & "shell\open\command=second.exe" & vbCrLf & "OPEN=\bin\first.exe")
        ' A value starting with "\" is joined to the inf path's first two characters, and a bare
        ' value to its first three, as the two checks show.
        Assert.Equal(Left(inf, 2) & "\bin\first.exe", LocateBinary(inf))
        IO.File.WriteAllText(inf, "[autorun]" & vbCrLf & "shell\explore\command=scan.exe /s")
        Assert.Equal(Left(inf, 3) & "scan.exe /s", LocateBinary(inf))
        IO.File.WriteAllText(inf, "[other]" & vbCrLf & "open=scan.exe")
        ' Without an [autorun] section, or without the file at all, the result is "".
        Assert.Equal("", LocateBinary(inf))
        Assert.Equal("", LocateBinary(inf & ".missing"))
    End Sub

    <Fact>
    Public Sub ExecutablesAreKnownByTheirLowerCasedExtension()
        ' The extension comes back lower-cased and without its dot, or as "" when the name has
        ' none.
        Assert.Equal("exe", GetExtension("C:\Photos.EXE"))
        Assert.Equal("", GetExtension("C:\README"))
        Assert.True(IsExecutable("C:\Photos.Scr"))
        Assert.True(IsExecutable("C:\run.bat"))
        Assert.False(IsExecutable("C:\Photos.jpg"))
        ' "exe" with no dot has no extension, so it isn't executable.
        Assert.False(IsExecutable("C:\exe"))
    End Sub

    <Fact>
    Public Sub CharIndexMapsLettersInEitherCaseAndNothingElse()
        ' Letters map to their place in the alphabet in either case, so a or A gives 1 and z gives
        ' 26; a digit, two letters or "" give 0.
        Assert.Equal(1, CharIndex("a"))
        Assert.Equal(5, CharIndex("E"))
        Assert.Equal(26, CharIndex("z"))
        Assert.Equal(0, CharIndex("1"))
        Assert.Equal(0, CharIndex("ab"))
        Assert.Equal(0, CharIndex(""))
    End Sub

    <Fact>
    Public Sub ShortcutTargetsAreUrlsOrValidPaths()
        Assert.True(IsURL("http://example.com/x.exe"))
        Assert.True(IsURL("ftp://host/file"))
        Assert.False(IsURL("C:\x.exe"))
        ' Only a drive-rooted or UNC path is valid; relative paths fail, with or without "..".
        Assert.True(ValidPath("C:\x.exe"))
        Assert.True(ValidPath("\\server\share\x.exe"))
        Assert.False(ValidPath("x.exe"))
        Assert.False(ValidPath("..\x.exe"))
    End Sub

    <Fact>
    Public Sub AnalyzeFileListsAnExecutableBesideAFolderOfTheSameName()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(dir & "/Photos")
        IO.File.WriteAllText(dir & "/Photos.exe", "")
        Directory.CreateDirectory(dir & "/.Music")
        IO.File.WriteAllText(dir & "/.Music.exe", "")
        Dim files As New Collection
        AnalyzeFile(dir & "/Photos.exe", files)
        Assert.Equal(dir & "/Photos.exe", files(1))
        ' xHidden is cleared so the count checked below holds only what the second call adds.
        xHidden.Clear()
        ' A hidden executable is listed by the hidden rule, before the folder is looked at.
        AnalyzeFile(dir & "/.Music.exe", files)
        Assert.Equal(dir & "/.Music.exe", files(2))
        Assert.Equal(0, xHidden.Count)
    End Sub

    <Fact>
    Public Sub RandomSequenceMakesAValidSigFile()
        Dim sig As String = NewFolder() & "/SIG.FRZ"
        Dim sequence As String = CreateRandomSequence()
        Assert.Matches("^[0-9A-F]{8}$", sequence)
        ' A sig file is valid only when it exists and holds exactly the eight hex digits; one
        ' extra character makes it invalid.
        Assert.False(ValidSigFile(sig))
        IO.File.WriteAllText(sig, sequence)
        Assert.True(ValidSigFile(sig))
        IO.File.WriteAllText(sig, sequence & "0")
        Assert.False(ValidSigFile(sig))
    End Sub

    <Fact>
    Public Sub AutoPlayIsOffWhenTheUserPolicyTurnsItOff()
        Dim user As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\", True)
        ' An administrator's first start turns autoplay off in both hives: this starts from neither.
        For Each hive As RegistryKey In {Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\policies\Explorer\", True), user}
            ' Passing False lets DeleteValue pass over a value that is already absent.
            hive.DeleteValue("NoDriveAutoRun", False)
            hive.DeleteValue("NoDriveTypeAutoRun", False)
        Next
        Assert.True(AutoPlay())
        ' Either value set to &HFF in the user hive alone turns AutoPlay off; each is deleted
        ' again before the next check.
        user.SetValue("NoDriveAutoRun", &HFF)
        Try
            Assert.False(AutoPlay())
        Finally
            user.DeleteValue("NoDriveAutoRun")
        End Try
        user.SetValue("NoDriveTypeAutoRun", &HFF)
        Try
            Assert.False(AutoPlay())
        Finally
            user.DeleteValue("NoDriveTypeAutoRun")
        End Try
    End Sub
End Class
