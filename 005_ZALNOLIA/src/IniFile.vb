Imports System.IO

''' <summary>
''' The program's settings file (settings.ini): "[section]" lines, each followed by its "key=value"
''' lines. Section and key names match regardless of case; every call reads the file afresh.
''' </summary>
Public Class IniFile
    Private ReadOnly fileName As String

    Public Sub New(ByVal fileName As String)
        Me.fileName = fileName.Replace("\"c, Path.DirectorySeparatorChar)
    End Sub

    Private Function readLines() As List(Of String)
        If Not File.Exists(fileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(fileName, Text.Encoding.Default))
    End Function

    ' Line index of key in section, or -1; sectionEnd is the index after the section's last
    ' non-blank line, or -1 when the section is missing.
    Private Function findKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSection = String.Compare(t.Substring(1, t.Length - 2).Trim(), section, True) = 0
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso t <> "" Then
                sectionEnd = i + 1
                Dim eq As Integer = t.IndexOf("="c)
                If eq > 0 AndAlso String.Compare(t.Substring(0, eq).Trim(), key, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim lines As List(Of String) = readLines()
        Dim sectionEnd As Integer
        Dim i As Integer = findKey(lines, section, key, sectionEnd)
        If i < 0 Then Return defaultValue
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = readLines()
        Dim sectionEnd As Integer
        Dim i As Integer = findKey(lines, section, key, sectionEnd)
        If i >= 0 Then
            lines(i) = key & "=" & value
        ElseIf sectionEnd >= 0 Then
            lines.Insert(sectionEnd, key & "=" & value)
        Else
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & value)
        End If
        File.WriteAllLines(fileName, lines.ToArray(), Text.Encoding.Default)
    End Sub
End Class
