Imports System.IO
Imports System.Collections.Generic

''' <summary>
''' Reads and writes Windows style INI files. Section and key names match whatever their case,
''' a missing file, section or key gives the default, and a write keeps the rest of the file.
''' </summary>
Public Class IniFile
    ''' <summary>
    ''' Every public method below reads the whole file again and rewrites it in full, so nothing is
    ''' cached between calls and FileName must be set first.
    ''' </summary>
    Public FileName As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
    End Sub

    Private Function ReadLines() As List(Of String)
        ' A missing file gives an empty list, so reads return their default and the first write
        ' creates the file.
        If File.Exists(FileName) Then Return New List(Of String)(File.ReadAllLines(FileName, System.Text.Encoding.Default))
        Return New List(Of String)
    End Function

    Private Sub WriteLines(ByVal lines As List(Of String))
        File.WriteAllLines(FileName, lines.ToArray, System.Text.Encoding.Default)
    End Sub

    ' Gives the index of the section's header line, or -1; last is the section's last line.
    Private Function FindSection(ByVal lines As List(Of String), ByVal section As String, ByRef last As Integer) As Integer
        Dim start As Integer = -1
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                ' Scanning stops at the next header after the match, so only the first matching
                ' section is used.
                If start >= 0 Then Exit For
                If String.Compare(t.Substring(1, t.Length - 2).Trim, section, True) = 0 Then start = i
            End If
            ' Only nonblank lines move last, so trailing blank lines fall outside the section. For
            ' "[A]", "x=1", "", "[B]", section A gives start 0 and last 1. When no match is found,
            ' last keeps the caller's value.
            If start >= 0 And t <> "" Then last = i
        Next
        Return start
    End Function

    ' Gives the index of the key's line inside the section, or -1.
    Private Function FindKey(ByVal lines As List(Of String), ByVal start As Integer, ByVal last As Integer, ByVal key As String) As Integer
        For i As Integer = start + 1 To last
            Dim eq As Integer = lines(i).IndexOf("=")
            ' eq > 0 skips lines with no "=" or one that starts the line. The key is trimmed and
            ' compared ignoring case, and the first match wins.
            If eq > 0 AndAlso String.Compare(lines(i).Substring(0, eq).Trim, key, True) = 0 Then Return i
        Next
        Return -1
    End Function

    Public Function ReadString(ByVal section As String, ByVal key As String, Optional ByVal defaultValue As String = "") As String
        Dim lines As List(Of String) = ReadLines()
        Dim last As Integer
        Dim start As Integer = FindSection(lines, section, last)
        If start < 0 Then Return defaultValue
        Dim k As Integer = FindKey(lines, start, last, key)
        If k < 0 Then Return defaultValue
        ' Everything after the first "=" is the value, so "a = b=c" reads as "b=c".
        Return lines(k).Substring(lines(k).IndexOf("=") + 1).Trim
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim last As Integer
        Dim start As Integer = FindSection(lines, section, last)
        If start < 0 Then
            ' A section that is not found is appended at the end of the file, holding just this
            ' key.
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & value)
        Else
            Dim k As Integer = FindKey(lines, start, last, key)
            If k >= 0 Then
                ' The key text and spacing left of "=" are kept, and only the value is replaced.
                lines(k) = lines(k).Substring(0, lines(k).IndexOf("=")) & "=" & value
            Else
                ' A new key goes right after the section's last nonblank line, ahead of any blank
                ' lines that follow it.
                lines.Insert(last + 1, key & "=" & value)
            End If
        End If
        WriteLines(lines)
    End Sub

    Public Sub DeleteSection(ByVal section As String)
        Dim lines As List(Of String) = ReadLines()
        Dim last As Integer
        Dim start As Integer = FindSection(lines, section, last)
        If start < 0 Then Exit Sub
        ' Removes the header through the last nonblank line, so blank lines after the section
        ' remain.
        lines.RemoveRange(start, last - start + 1)
        WriteLines(lines)
    End Sub
End Class
