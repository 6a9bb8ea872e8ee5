' Wraps Windows API calls so the program can get a drive's volume label, its file system name and
' the icon registered for a file extension. DriveName and FileSystem make the same
' GetVolumeInformation call into two 260-character buffers, and each returns one of them.
' AssocIcon looks up the extension in HKEY_CLASSES_ROOT and loads the icon through ExtractIconEx.
Imports System.Text

Module modapi
    Declare Function GetInputState Lib "user32.dll" Alias "GetInputState" () As Long
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByVal lpVolumeSerialNumber As Integer, ByVal lpMaximumComponentLength As Integer, ByVal lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Integer

    Public Function DriveName(ByVal drive As String) As String
        Dim VSN, CL, FSF As Integer, volname, fsname As StringBuilder
        volname = New StringBuilder(260)
        fsname = New StringBuilder(260)

        ' The drive is expected as a root path such as "C:\". The return value isn't checked, so a
        ' failed call leaves the buffer empty and the function returns "".
        GetVolumeInformation(drive, volname, 260, VSN, CL, FSF, fsname, 260)

        Return volname.ToString
    End Function

    Public Function FileSystem(ByVal drive As String) As String
        Dim VSN, CL, FSF As Integer, volname, fsname As StringBuilder
        volname = New StringBuilder(260)
        fsname = New StringBuilder(260)

        GetVolumeInformation(drive, volname, 260, VSN, CL, FSF, fsname, 260)

        ' For an NTFS volume this returns "NTFS".
        Return fsname.ToString
    End Function

    Private Declare Auto Function ExtractIconEx Lib "shell32.dll" (ByVal lpszFile As String, ByVal nIconIndex As Integer, ByRef phiconLarge As IntPtr, ByRef phiconSmall As IntPtr, ByVal nIcons As Integer) As Integer

    ''' <summary>
    ''' The icon Windows shows for files of an extension such as ".txt": the DefaultIcon of the
    ''' extension's file type, as "path,index", scaled to 16x16 like ExtractIcon. Nothing when the
    ''' extension has no registered icon or the icon can't be read.
    ''' </summary>
    Public Function AssocIcon(ByVal ext As String) As Bitmap
        Try
            ' A missing key makes OpenSubKey return Nothing, and the resulting exception is caught
            ' at the end, which gives Nothing.
            Dim fileType As String = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ext).GetValue("")
            Dim iconPath As String = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(fileType & "\DefaultIcon").GetValue("")
            Dim index As Integer = 0
            If InStrRev(iconPath, ",") > 0 Then
                ' For "%SystemRoot%\system32\imageres.dll,-102", Val gives -102 and the path keeps
                ' everything before the last comma. A negative index asks ExtractIconEx for that
                ' resource ID.
                index = Val(Mid(iconPath, InStrRev(iconPath, ",") + 1))
                iconPath = Left(iconPath, InStrRev(iconPath, ",") - 1)
            End If
            Dim large, small As IntPtr
            ' The path has its quotes trimmed and its environment variables expanded, and only one
            ' icon is requested. A count of 0 means nothing was extracted.
            If ExtractIconEx(Environment.ExpandEnvironmentVariables(iconPath.Trim(""""c)), index, large, small, 1) = 0 Then Return Nothing
            Return Icon.FromHandle(small).ToBitmap.GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)
        Catch
            Return Nothing
        End Try
    End Function
End Module
