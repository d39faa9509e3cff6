''' <summary>
''' Reads and writes keys of an ini file as a private profile does: a missing file, section or key
''' reads as "", and a write keeps every other line.
''' </summary>
Public Class CIniAccess

    Public Function INIRead(ByVal fileName As String, ByVal section As String, ByVal key As String) As String
        If Not IO.File.Exists(fileName) Then Return ""
        Dim inSection As Boolean = False
        For Each line As String In IO.File.ReadAllLines(fileName, System.Text.Encoding.Default)
            Dim text As String = line.Trim()
            If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                inSection = String.Equals(text.Substring(1, text.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso text.IndexOf("=") > 0 AndAlso String.Equals(text.Substring(0, text.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                Return text.Substring(text.IndexOf("=") + 1).Trim()
            End If
        Next
        Return ""
    End Function

    Public Sub INIWrite(ByVal fileName As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(fileName) Then lines.AddRange(IO.File.ReadAllLines(fileName, System.Text.Encoding.Default))
        Dim sectionEnd As Integer = -1
        Dim inSection As Boolean = False
        For i As Integer = 0 To lines.Count - 1
            Dim text As String = lines(i).Trim()
            If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                inSection = String.Equals(text.Substring(1, text.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso text.IndexOf("=") > 0 AndAlso String.Equals(text.Substring(0, text.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                lines(i) = key & "=" & value
                IO.File.WriteAllLines(fileName, lines.ToArray(), System.Text.Encoding.Default)
                Exit Sub
            ElseIf inSection AndAlso text <> "" Then
                sectionEnd = i + 1
            End If
        Next
        If sectionEnd < 0 Then
            lines.Add("[" & section & "]")
            sectionEnd = lines.Count
        End If
        lines.Insert(sectionEnd, key & "=" & value)
        IO.File.WriteAllLines(fileName, lines.ToArray(), System.Text.Encoding.Default)
    End Sub
End Class
