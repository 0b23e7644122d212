''' <summary>
''' Plain .ini text: [section] lines followed by key=value lines.
''' </summary>
Public Class IniFile
    ''' <summary>
    ''' The file is read again on each call; nothing is cached between calls.
    ''' </summary>
    Private ReadOnly path As String

    Public Sub New(ByVal iniPath As String)
        path = iniPath
    End Sub

    ''' <summary>
    ''' "" for a missing file, section or key, and for a blank value.
    ''' </summary>
    Public Function ReadValue(ByVal section As String, ByVal key As String) As String
        Dim inSection As Boolean = False
        If Not IO.File.Exists(path) Then Return ""
        ' A key counts only inside its section, and the first match wins; a repeated section
        ' header turns matching on again. Example: [Beheer] with "  Multiple = ja " gives "ja" for
        ' beheer and multiple.
        For Each line In IO.File.ReadAllLines(path)
            Dim t = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso t.Contains("=") Then
                If String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return t.Substring(t.IndexOf("=") + 1).Trim()
            End If
        Next
        Return ""
    End Function

    Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(path) Then lines.AddRange(IO.File.ReadAllLines(path))
        Dim sectionAt As Integer = -1
        Dim insertAt As Integer = -1
        For n = 0 To lines.Count - 1
            Dim t = lines(n).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                ' Stops at the first header after the matching section, so only the first section
                ' with that name is searched.
                If sectionAt >= 0 Then Exit For
                If String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase) Then sectionAt = n : insertAt = n + 1
            ElseIf sectionAt >= 0 AndAlso t <> "" Then
                If t.Contains("=") AndAlso String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    ' The line is rewritten with the key as passed, so its original spacing and
                    ' case are lost.
                    lines(n) = key & "=" & value
                    IO.File.WriteAllLines(path, lines.ToArray())
                    Exit Sub
                End If
                ' Points past the section's last non-blank line, so a new key goes after its
                ' entries and before any blank lines.
                insertAt = n + 1
            End If
        Next
        If sectionAt < 0 Then
            ' A missing section is added at the end of the file, with the key right under it.
            lines.Add("[" & section & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, key & "=" & value)
        IO.File.WriteAllLines(path, lines.ToArray())
    End Sub
End Class
