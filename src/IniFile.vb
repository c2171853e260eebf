Imports System.IO

''' <summary>
''' Reads and writes an INI file of [section] and key=value lines. Section and key names match
''' whatever their case; a write keeps every other line of the file.
''' </summary>
Public Class IniFile
    ''' <summary>
    ''' Kept as given; every read and write opens the file again, so changes made outside between
    ''' calls are seen.
    ''' </summary>
    Private ReadOnly FileName As String

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
    End Sub

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim value As String = Nothing
        ' The value comes back trimmed; a key present with nothing after = gives "", not the
        ' default.
        If FindKey(ReadLines(), section, key, -1, value) < 0 Then Return defaultValue
        Return value
    End Function

    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer
        ' A missing key or a value that is not a whole number, e.g. "abc", gives the default.
        If Integer.TryParse(GetString(section, key, ""), result) Then Return result
        Return defaultValue
    End Function

    Public Function GetBoolean(ByVal section As String, ByVal key As String, ByVal defaultValue As Boolean) As Boolean
        ' Stored as 1 or 0; any other non-zero number also reads as True, while "yes" is not a
        ' number and gives the default.
        Return GetInteger(section, key, IIf(defaultValue, 1, 0)) <> 0
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim sectionEnd As Integer = -1
        Dim idx As Integer = FindKey(lines, section, key, sectionEnd, Nothing)
        Dim entry As String = key & "=" & value
        If idx >= 0 Then
            ' An existing line is replaced in place, keeping its position; the key is written in
            ' the case given here.
            lines(idx) = entry
        ElseIf sectionEnd >= 0 Then
            ' Inserted after the section's last non-blank line, so a blank line before the next
            ' section stays after the new key: "[DB]", "Server=X", "", "[UI]" gains "Name=Y" at
            ' index 2.
            lines.Insert(sectionEnd, entry)
        Else
            ' A missing section is appended at the end of the file with its one key.
            lines.Add("[" & section & "]")
            lines.Add(entry)
        End If
        ' The whole file is rewritten on every write; a missing file is created here.
        File.WriteAllLines(FileName, lines.ToArray)
    End Sub

    Public Sub WriteInteger(ByVal section As String, ByVal key As String, ByVal value As Integer)
        WriteString(section, key, value.ToString)
    End Sub

    Public Sub WriteBoolean(ByVal section As String, ByVal key As String, ByVal value As Boolean)
        WriteString(section, key, IIf(value, "1", "0"))
    End Sub

    Private Function ReadLines() As List(Of String)
        ' With no file every read gives its default.
        If Not File.Exists(FileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(FileName))
    End Function

    ' Returns the line of the key in the section, or -1. sectionEnd is set to the line after the
    ' section's last non-blank line, or -1 when the section is missing.
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer, ByRef value As String) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                ' A section name that appears again later switches inSection back on, so its keys
                ' are searched too and sectionEnd moves there.
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim, section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso line.Length > 0 Then
                sectionEnd = i + 1
                Dim eq As Integer = line.IndexOf("="c)
                ' eq > 0 needs a key before =, so lines starting with = or without one are
                ' skipped, though they still move sectionEnd; the first matching line wins.
                If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                    value = line.Substring(eq + 1).Trim
                    Return i
                End If
            End If
        Next
        Return -1
    End Function
End Class
