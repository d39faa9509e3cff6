''' <summary>
''' Reads and writes keys of an ini file as a private profile does: a missing file, section or key
''' reads as "", and a write keeps every other line.
''' </summary>
Public Class CIniAccess

    Public Function INIRead(ByVal fileName As String, ByVal section As String, ByVal key As String) As String
        If Not IO.File.Exists(fileName) Then Return ""
        Dim lines As New List(Of String)(IO.File.ReadAllLines(fileName, System.Text.Encoding.Default))
        Dim index As Integer = FindKey(lines, section, key, 0)
        If index < 0 Then Return ""
        Return lines(index).Substring(lines(index).IndexOf("=") + 1).Trim()
    End Function

    Public Sub INIWrite(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(fileName) Then lines.AddRange(IO.File.ReadAllLines(fileName, System.Text.Encoding.Default))
        Dim sectionEnd As Integer = -1
        Dim index As Integer = FindKey(lines, section, key, sectionEnd)
        If index >= 0 Then
            lines(index) = key & "=" & value
        Else
            If sectionEnd < 0 Then
                lines.Add("[" & section & "]")
                sectionEnd = lines.Count
            End If
            lines.Insert(sectionEnd, key & "=" & value)
        End If
        IO.File.WriteAllLines(fileName, lines.ToArray(), System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' The index of the key's line in the section, or -1. sectionEnd becomes the index after the
    ''' section's last line that is not blank; where there is no such section it stays as it is.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        For i As Integer = 0 To lines.Count - 1
            Dim text As String = lines(i).Trim()
            If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                inSection = String.Equals(text.Substring(1, text.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso text.IndexOf("=") > 0 AndAlso String.Equals(text.Substring(0, text.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                Return i
            ElseIf inSection AndAlso text <> "" Then
                sectionEnd = i + 1
            End If
        Next
        Return -1
    End Function
End Class
