Module Module_SQL

    ''' <summary>
    ''' A complete SQL string literal for the value: quoted, with each quote inside doubled.
    ''' Nothing gives the empty literal.
    ''' </summary>
    Public Function Clean(ByVal Value As String) As String
        Return "'" & Replace(If(Value, ""), "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Runs a batch that returns no rows on a connection of its own, opened and closed here.
    ''' </summary>
    Public Sub Exec_Query(ByVal SQL As String, ByVal Connection As OleDb.OleDbConnection)
        Connection.Open()
        Try
            Dim command As New OleDb.OleDbCommand(SQL, Connection)
            command.ExecuteNonQuery()
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a script embedded in syreDex.exe batch by batch; a line reading GO ends a batch. A
    ''' batch that fails is shown to the user, and the batches after it still run.
    ''' </summary>
    Public Sub Execute_EmbeddedSQLScriptFile(ByVal ResourceName As String, ByVal Connection As OleDb.OleDbConnection)
        Dim Script As String
        Using Reader As New IO.StreamReader(GetType(Module_SQL).Assembly.GetManifestResourceStream(ResourceName))
            Script = Reader.ReadToEnd()
        End Using

        Dim Batch As New Text.StringBuilder()
        Connection.Open()
        For Each Line As String In (Script & vbLf & "GO").Split(ControlChars.Lf)
            If Not Line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                Batch.Append(Line.TrimEnd(ControlChars.Cr)).Append(vbNewLine)
            ElseIf Batch.ToString().Trim().Length > 0 Then
                Try
                    Dim command As New OleDb.OleDbCommand(Batch.ToString(), Connection)
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbNewLine & vbNewLine & Batch.ToString(), "syreDex Database Additions - SQL Error")
                End Try
                Batch.Clear()
            End If
        Next
        Connection.Close()
    End Sub

End Module
