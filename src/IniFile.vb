''' <summary>
''' A plain text ini file: [Section] lines, each followed by its Key=Value lines. Section and key
''' names match in any letter case. Writing a key rewrites only that line (or adds it to its
''' section), so every other section, key and line of the file is kept.
''' </summary>
Public Class IniFile
    Private ReadOnly FileName As String

    Public Sub New(ByVal FileName As String)
        Me.FileName = FileName
    End Sub

    Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        Dim Lines As List(Of String) = ReadLines()
        Dim KeyLine As Integer = FindKey(Lines, Section, Key, Nothing)
        If KeyLine < 0 Then Return DefaultValue
        Return Lines(KeyLine).Substring(Lines(KeyLine).IndexOf("="c) + 1).Trim()
    End Function

    Public Function GetBoolean(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Boolean) As Boolean
        Dim Value As Boolean
        If Boolean.TryParse(GetString(Section, Key, ""), Value) Then Return Value
        Return DefaultValue
    End Function

    Public Function GetInteger(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Integer) As Integer
        Dim Value As Integer
        If Integer.TryParse(GetString(Section, Key, ""), Value) Then Return Value
        Return DefaultValue
    End Function

    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As List(Of String) = ReadLines()
        Dim SectionEnd As Integer
        Dim KeyLine As Integer = FindKey(Lines, Section, Key, SectionEnd)
        If KeyLine >= 0 Then
            Lines(KeyLine) = Key & "=" & Value
        ElseIf SectionEnd >= 0 Then
            Lines.Insert(SectionEnd, Key & "=" & Value)
        Else
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        End If
        IO.File.WriteAllLines(FileName, Lines)
    End Sub

    Public Sub WriteBoolean(ByVal Section As String, ByVal Key As String, ByVal Value As Boolean)
        WriteString(Section, Key, Value.ToString())
    End Sub

    Public Sub WriteInteger(ByVal Section As String, ByVal Key As String, ByVal Value As Integer)
        WriteString(Section, Key, Value.ToString())
    End Sub

    Private Function ReadLines() As List(Of String)
        If Not IO.File.Exists(FileName) Then Return New List(Of String)
        Return New List(Of String)(IO.File.ReadAllLines(FileName))
    End Function

    ''' <summary>
    ''' Returns the line index of the key in the section, or -1. SectionEnd is set to the index just
    ''' after the section's last non-blank line, or -1 when the section is absent.
    ''' </summary>
    Private Function FindKey(ByVal Lines As List(Of String), ByVal Section As String, ByVal Key As String, ByRef SectionEnd As Integer) As Integer
        Dim InSection As Boolean = False
        SectionEnd = -1
        For i As Integer = 0 To Lines.Count - 1
            Dim Line As String = Lines(i).Trim()
            If Line.StartsWith("[") And Line.EndsWith("]") Then
                InSection = String.Equals(Line.Substring(1, Line.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase)
                If InSection Then SectionEnd = i + 1
            ElseIf InSection And Line.Length > 0 Then
                SectionEnd = i + 1
                If Line.Contains("=") AndAlso String.Equals(Line.Substring(0, Line.IndexOf("="c)).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

End Class
