''' <summary>
''' Reads an ini file such as autorun.inf. Section and key names ignore case, as Windows' own ini
''' reading does, a key may hold backslashes (shell\open\command), and the first of two equal keys
''' wins.
''' </summary>
Public Class ini
    Private values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal path As String)
        Dim section As String = ""
        For Each line As String In IO.File.ReadAllLines(path)
            line = line.Trim
            If line.StartsWith("[") And line.EndsWith("]") Then
                section = line.Substring(1, line.Length - 2).Trim
            ElseIf InStr(line, "=") > 1 And Not line.StartsWith(";") Then
                Dim pair() As String = Split(line, "=", 2)
                Dim name As String = section & "|" & pair(0).Trim
                If Not values.ContainsKey(name) Then values.Add(name, pair(1).Trim)
            End If
        Next
    End Sub

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        If values.ContainsKey(section & "|" & key) Then Return values(section & "|" & key)
        Return [default]
    End Function
End Class
