''' <summary>
''' Lays JSON text out one member or element to a line, indented by depth. Text inside strings,
''' escaped quotes included, is kept as it is.
''' </summary>
Public Class JsonFormatter
    Private Const Indent As String = "    "
    Private ReadOnly Walker As StringWalker

    Public Sub New(ByVal Json As String)
        ' Nothing is taken as empty text, so Format then returns an empty string.
        Walker = New StringWalker(If(Json, ""))
    End Sub

    Public Function Format() As String
        Dim Output As New Text.StringBuilder()
        Dim Depth As Integer = 0
        Dim InString As Boolean = False

        While Walker.MoveNext()
            Dim C As Char = Walker.CharAtIndex()
            If InString Then
                Output.Append(C)
                ' A backslash copies the character after it at once, so an escaped quote, as in
                ' "a\"b", does not end the string; a backslash at the very end is copied alone.
                If C = "\"c AndAlso Walker.MoveNext() Then
                    Output.Append(Walker.CharAtIndex())
                ElseIf C = """"c Then
                    InString = False
                End If
                Continue While
            End If

            Select Case C
                Case """"c
                    InString = True
                    Output.Append(C)
                Case "{"c, "["c
                    ' Depth rises before the next line is indented and falls before the closer is
                    ' written, so {"a":1} becomes "{", then "\"a\": 1" one level in, then "}" back
                    ' at the opener's level.
                    Depth += 1
                    Output.Append(C).Append(vbNewLine).Append(Indentation(Depth))
                Case "}"c, "]"c
                    Depth -= 1
                    Output.Append(vbNewLine).Append(Indentation(Depth)).Append(C)
                Case ","c
                    Output.Append(C).Append(vbNewLine).Append(Indentation(Depth))
                Case ":"c
                    Output.Append(": ")
                Case " "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf
                    ' Whitespace between tokens is replaced by the layout.
                Case Else
                    Output.Append(C)
            End Select
        End While

        Return Output.ToString()
    End Function

    Private Shared Function Indentation(ByVal Depth As Integer) As String
        ' Depth is clamped at 0, so closers without matching openers give no indentation rather
        ' than an error.
        Return String.Concat(Enumerable.Repeat(Indent, Math.Max(Depth, 0)))
    End Function

End Class
