' Stand-in for the OLE DB provider for SQL Server, which Mono does not implement ("OleDb is not
' implemented"). Compiled into syreDex.exe when not building on Windows, it holds only the members
' syreDex calls and hands the work on to MariaDB through MySqlConnector. The program's SQL stays as
' written; the T-SQL forms it sends are rewritten here (see Translate).
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly ConnectionString As String
        Private OpenReader As MySqlDataReader
        Private Connection As MySqlConnection

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Maps Data Source=host[,port];Initial Catalog;User ID;Password onto MariaDB's settings.
        ''' </summary>
        Public Sub Open()
            Dim Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each Part As String In If(ConnectionString, "").Split(";"c)
                Dim Pair() As String = Part.Split(New Char() {"="c}, 2)
                If Pair.Length = 2 Then Settings(Pair(0).Trim()) = Pair(1).Trim()
            Next
            Dim Server() As String = Setting(Settings, "Data Source").Split(","c)
            Dim Builder As New MySqlConnectionStringBuilder With {
                .Server = Server(0), .Database = Setting(Settings, "Initial Catalog"),
                .UserID = Setting(Settings, "User ID"), .Password = Setting(Settings, "Password"),
                .AllowUserVariables = True, .SslMode = MySqlSslMode.None}
            If Server.Length > 1 Then Builder.Port = CUInt(Server(1).Trim())
            Connection = New MySqlConnection(Builder.ConnectionString)
            Connection.Open()
        End Sub

        Private Shared Function Setting(ByVal Settings As Dictionary(Of String, String), ByVal Name As String) As String
            Dim Value As String = ""
            Settings.TryGetValue(Name, Value)
            Return If(Value, "")
        End Function

        Public Sub Close()
            If Connection IsNot Nothing Then Connection.Close()
        End Sub

        ''' <summary>
        ''' SQL Server's provider runs a second command while a reader is still open; MariaDB can't,
        ''' so the earlier reader is closed first.
        ''' </summary>
        Friend Function NewCommand(ByVal CommandText As String) As MySqlCommand
            If OpenReader IsNot Nothing Then OpenReader.Dispose()
            Return New MySqlCommand(Translate(CommandText), Connection)
        End Function

        Friend Function ExecuteReader(ByVal Command As MySqlCommand) As MySqlDataReader
            OpenReader = Command.ExecuteReader()
            Return OpenReader
        End Function

        Private Shared ReadOnly StatementStart As New Regex("^\s*(declare|exec|select|update|insert|delete)\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly DeclareStatement As New Regex("^\s*declare\s+(@\w+)\s+(?:as\s+)?(\w+)\s*(?:\(\s*(\d+)\s*\))?\s*(?:set\s+@\w+\s*=\s*(.*?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        ''' <summary>
        ''' Rewrites a T-SQL batch for MariaDB. Batches that create, alter or drop objects pass
        ''' unchanged. Otherwise each line starting a statement begins a new one (others continue
        ''' the last), and so does whatever follows an OUTPUT argument; then
        ''' Declare @v type [set @v= x] -> SET @v = x (cut to n for varchar(n)),
        ''' exec P a, @v OUTPUT -> CALL P(a, @v), top N -> LIMIT N, dbo. is dropped and + beside a
        ''' string literal -> ||. Text inside string literals is never touched.
        ''' </summary>
        Friend Shared Function Translate(ByVal Sql As String) As String
            If Regex.IsMatch(Sql, "^(\s*--[^\n]*\n)*\s*(create|alter|drop)\b", RegexOptions.IgnoreCase) Then Return Sql

            ' Split into statements at line ends and after OUTPUT arguments, outside literals.
            Dim Statements As New List(Of String)
            Dim Piece As New Text.StringBuilder()
            Dim Pieces As New List(Of String)
            For Each Part As Tuple(Of String, Boolean) In SplitLiterals(Sql)
                If Part.Item2 Then
                    Piece.Append(Part.Item1)
                    Continue For
                End If
                Dim Lines() As String = Regex.Split(Regex.Replace(Part.Item1, "\boutput\s+(?=[a-z])", "output" & vbLf, RegexOptions.IgnoreCase), "\r?\n")
                For i As Integer = 0 To Lines.Length - 1
                    If i > 0 Then
                        Pieces.Add(Piece.ToString())
                        Piece.Clear()
                    End If
                    Piece.Append(Lines(i))
                Next
            Next
            Pieces.Add(Piece.ToString())
            For Each Line As String In Pieces
                If Line.Trim().Length = 0 Then Continue For
                If Statements.Count = 0 OrElse StatementStart.IsMatch(Line) Then
                    Statements.Add(Line.Trim())
                Else
                    Statements(Statements.Count - 1) &= " " & Line.Trim()
                End If
            Next

            For i As Integer = 0 To Statements.Count - 1
                Statements(i) = TranslateStatement(Statements(i))
            Next
            Return String.Join(";" & vbLf, Statements)
        End Function

        Private Shared Function TranslateStatement(ByVal Statement As String) As String
            Dim Declared As Match = DeclareStatement.Match(Statement)
            If Declared.Success Then
                If Not Declared.Groups(4).Success Then Return "SET " & Declared.Groups(1).Value & " = NULL"
                Dim Value As String = Declared.Groups(4).Value
                If Declared.Groups(3).Success Then Value = "LEFT(" & Value & ", " & Declared.Groups(3).Value & ")"
                Return "SET " & Declared.Groups(1).Value & " = " & Value
            End If

            Dim Parts As List(Of Tuple(Of String, Boolean)) = SplitLiterals(Statement)
            Dim Limit As String = ""
            Dim Output As New Text.StringBuilder()
            For i As Integer = 0 To Parts.Count - 1
                Dim Text As String = Parts(i).Item1
                If Not Parts(i).Item2 Then
                    Text = Regex.Replace(Text, "\bdbo\.", "", RegexOptions.IgnoreCase)
                    Text = Regex.Replace(Text, "\s+output\b", "", RegexOptions.IgnoreCase)
                    Dim Top As Match = Regex.Match(Text, "\btop\s+(\d+)\s", RegexOptions.IgnoreCase)
                    If Top.Success Then
                        Limit = " LIMIT " & Top.Groups(1).Value
                        Text = Text.Remove(Top.Index, Top.Length)
                    End If
                    If i + 1 < Parts.Count Then Text = Regex.Replace(Text, "\+\s*$", "|| ")
                    If i > 0 Then Text = Regex.Replace(Text, "^\s*\+", " ||")
                End If
                Output.Append(Text)
            Next
            Dim Result As String = Output.ToString().Trim() & Limit

            Dim Exec As Match = Regex.Match(Result, "^exec\s+(\S+)\s*(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Exec.Success Then Result = "CALL " & Exec.Groups(1).Value & "(" & Exec.Groups(2).Value & ")"
            Return Result
        End Function

        ''' <summary>
        ''' The text cut into pieces that are string literals ('...' with '' inside) or not.
        ''' </summary>
        Private Shared Function SplitLiterals(ByVal Sql As String) As List(Of Tuple(Of String, Boolean))
            Dim Parts As New List(Of Tuple(Of String, Boolean))
            For Each Found As Match In Regex.Matches(Sql, "'(?:[^']|'')*'|[^']+")
                Parts.Add(Tuple.Create(Found.Value, Found.Value.StartsWith("'")))
            Next
            Return Parts
        End Function
    End Class

    Public Class OleDbCommand
        Private ReadOnly CommandText As String
        Private ReadOnly Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Private Function Prepared() As MySqlCommand
            Dim Command As MySqlCommand = Connection.NewCommand(CommandText)
            ' ? markers are bound in the order the parameters were added.
            For Each Parameter As MySqlParameter In Parameters.Items
                Command.Parameters.Add(Parameter)
            Next
            Return Command
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Connection.ExecuteReader(Prepared()))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Prepared().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of MySqlParameter)

        Public Function AddWithValue(ByVal ParameterName As String, ByVal Value As Object) As MySqlParameter
            Dim Parameter As New MySqlParameter(ParameterName, Value)
            Items.Add(Parameter)
            Return Parameter
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As MySqlDataReader

        Friend Sub New(ByVal Reader As MySqlDataReader)
            Me.Reader = Reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        ''' <summary>
        ''' A column's value by name, in any letter case (MySqlConnector matches names so).
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return Reader(Name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace
