Module modMemory
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As IntPtr, ByVal dwMaximumWorkingSetSize As IntPtr) As Integer
    ''' <summary>
    ''' Collects the objects the program no longer uses, then on Windows trims the process working
    ''' set (-1, -1) so the freed pages go back to the system.
    ''' </summary>
    Public Sub ManageMemory()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, New IntPtr(-1), New IntPtr(-1))
        End If
    End Sub
End Module
