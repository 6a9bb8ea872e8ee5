''' <summary>
''' Starts the built program as its own process and waits for its start line, then checks that it
''' keeps running while a second copy exits within ten seconds and leaves the first alive.
''' </summary>
Public Class StartTests
    Private Shared Function Start(ByVal redirect As Boolean) As Process
        ' The program runs through the copy of the runtime named after it, as the README starts it.
        Dim bin As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../002_PrilaRa/src/bin/Debug/net48/"))
        ' Output is redirected only for the first copy, whose start line is read.
        Return Process.Start(New ProcessStartInfo(bin & "PrilaRa", """" & bin & "PrilaRa.exe""") With {.UseShellExecute = False, .RedirectStandardOutput = redirect})
    End Function

    <Fact>
    Public Sub StartsAndASecondInstanceEndsAtOnce()
        Dim first As Process = Start(True)
        Try
            Dim line As String
            Do
                line = first.StandardOutput.ReadLine()
            Loop Until line Is Nothing OrElse line.Contains("******APP STARTED SUCCESSFULLY******")
            Assert.NotNull(line)
            Assert.False(first.WaitForExit(1000))
            Assert.True(Start(False).WaitForExit(10000))
            Assert.False(first.HasExited)
        Finally
            ' Kill ends the first copy however the test went.
            first.Kill()
        End Try
    End Sub
End Class
