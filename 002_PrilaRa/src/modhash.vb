' Computes a file's MD5 digest and returns it as lowercase hex. MD5CalcFile and GetMD5 both read
' the whole file through a read-only stream, and both format the digest through ByteArrayToString,
' so they give the same 32-character string.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Module modhash
    Public Function MD5CalcFile(ByVal filepath As String) As String
        ' Opening a missing or locked file throws, and the exception reaches the caller because
        ' nothing here catches it.
        Using reader As New System.IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.Read)
            Using md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim hash() As Byte = md5.ComputeHash(reader)
                Return ByteArrayToString(hash)
            End Using
        End Using
    End Function

    Private Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sb As New System.Text.StringBuilder(arrInput.Length * 2)
        Dim i As Integer
        For i = 0 To arrInput.Length - 1
            ' "X2" gives two uppercase digits per byte, padded with zeros, so 16 bytes become 32
            ' characters and 0x0A becomes "0A" before it is lowercased to "0a".
            sb.Append(arrInput(i).ToString("X2"))
        Next
        Return sb.ToString().ToLower
    End Function

    Public Function GetMD5(ByVal filepath As String) As String
        Using reader As New System.IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.Read)
            Using md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim hash() As Byte = md5.ComputeHash(reader)
                Return ByteArrayToString(hash).ToLower
            End Using
        End Using
    End Function
End Module
