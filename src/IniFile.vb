Option Compare Text

Imports System.IO
Imports System.Collections.Generic

''' <summary>
''' A Windows .ini file (such as logger32.ini) held as its lines, so that setting one key keeps
''' every other line, comment and section as it was.
''' </summary>
Public Class IniFile
    Private lines As New List(Of String)

    ''' <summary>
    ''' With append False the held lines are cleared first; a missing file adds nothing and raises
    ''' no error, so the next Save writes only what SetKeyValue has added.
    ''' </summary>
    Public Sub Load(ByVal fileName As String, ByVal append As Boolean)
        If Not append Then lines.Clear()
        If File.Exists(fileName) Then lines.AddRange(File.ReadAllLines(fileName))
    End Sub

    ''' <summary>
    ''' Replaces the first key line in the first matching section, or else inserts after that
    ''' section's last non-blank line. Example: with "[A]","x=1","","[B]", setting A/y=2 leaves
    ''' insertAt at 2, so "y=2" goes before the blank line. A missing section is appended with its
    ''' key at the end. Names compare case-insensitively under Option Compare Text.
    ''' </summary>
    Public Sub SetKeyValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim inSection As Boolean = False
        Dim insertAt As Integer = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") Then
                ' The next header ends the section, so keys of a later section with the same name
                ' are never searched.
                If inSection Then Exit For
                inSection = (line = "[" & section & "]")
                If inSection Then insertAt = i + 1
            ElseIf inSection Then
                If line.Contains("=") AndAlso line.Substring(0, line.IndexOf("=")).Trim() = key Then
                    lines(i) = key & "=" & value
                    Exit Sub
                End If
                If line <> "" Then insertAt = i + 1
            End If
        Next
        If insertAt = -1 Then
            lines.Add("[" & section & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, key & "=" & value)
    End Sub

    Public Sub Save(ByVal fileName As String)
        File.WriteAllLines(fileName, lines)
    End Sub
End Class
