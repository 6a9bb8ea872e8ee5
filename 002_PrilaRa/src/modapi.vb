Imports System.Text

Module modapi
    Declare Function GetInputState Lib "user32.dll" Alias "GetInputState" () As Long
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByVal lpVolumeSerialNumber As Integer, ByVal lpMaximumComponentLength As Integer, ByVal lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Integer

    ''' <summary>
    ''' Reads only the volume label of a root path such as "C:\". The API's return code is ignored,
    ''' so a failed call returns whatever the buffer holds.
    ''' </summary>
    Public Function DriveName(ByVal drive As String) As String
        Dim VSN, CL, FSF As Integer, volname, fsname As StringBuilder
        ' Capacity 260 must match the size arguments passed to the API below.
        volname = New StringBuilder(260)
        fsname = New StringBuilder(260)

        GetVolumeInformation(drive, volname, 260, VSN, CL, FSF, fsname, 260)

        Return volname.ToString
    End Function

    ''' <summary>
    ''' Same call as DriveName, but returns the file system name, such as "NTFS" or "FAT32".
    ''' </summary>
    Public Function FileSystem(ByVal drive As String) As String
        Dim VSN, CL, FSF As Integer, volname, fsname As StringBuilder
        volname = New StringBuilder(260)
        fsname = New StringBuilder(260)

        GetVolumeInformation(drive, volname, 260, VSN, CL, FSF, fsname, 260)

        Return fsname.ToString
    End Function
End Module
