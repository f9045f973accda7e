Option Explicit On
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'show MYOB EXO Debtors selected for upload to simPRO
    Private Sub ButtonPreviewDrUpload_Click(sender As Object, e As EventArgs) Handles ButtonPreviewDrUpload.Click
        ViewXMLDialog.Show()
        Dim AccNo As Integer
        Dim Name As String
        Dim NoOfDebtors As Integer
        ViewXMLDialog.DataSourceTextBox.Clear()
        ViewXMLDialog.Text = "Preview Upload of MYOB EXO Debtors to simPRO"
        Dim sqlwhere As String = ""
        Dim oledbconn As New System.Data.OleDb.OleDbConnection(EXOSQLConnectionString)
        Dim sql As String
        ' The user's filter is wrapped in parentheses before being ANDed. This keeps an OR inside
        ' it from widening the null test: for example, "Active='Y' or Bal>0" becomes " and (
        ' Active='Y' or Bal>0)", so only rows with X_Simpro_ID null can still match.
        If DrWhereClauseTextBox.TextLength > 0 Then
            sqlwhere = " and ( " & DrWhereClauseTextBox.Text & ")"
        End If

        'get total number of debtors to be uploaded
        Try
            oledbconn.Open()

            sql = ("select count(*) as Count from DR_ACCS where X_Simpro_ID is NULL ")
            If DrWhereClauseTextBox.TextLength > 0 Then
                sql = sql & sqlwhere
            End If
            Dim oledbcmd = New OleDb.OleDbCommand(sql, oledbconn)
            Dim oledbrdr As OleDb.OleDbDataReader

            oledbrdr = oledbcmd.ExecuteReader()
            ' The count query returns one row. If it fails, the empty Catch leaves NoOfDebtors at
            ' its default of 0, and the header then shows 0 while the listing section reports the
            ' SQL error.
            While oledbrdr.Read()
                NoOfDebtors = oledbrdr("Count")
            End While
            oledbrdr.Close()
        Catch
            'no need to catch because this statement will already have been made earlier in main form
        End Try
        oledbconn.Close()

        ' The vbNewLine breaks only change how the query looks when it is echoed into the preview
        ' header. The results are ordered by Name, so the listing is alphabetical rather than by
        ' account number.
        sql = ("Select AccNo, Name from DR_ACCS " & vbNewLine &
               "Where X_Simpro_ID is NULL " & sqlwhere & vbNewLine &
               "Order by Name ")
        ' The header is written before any rows. It shows the exact SQL text, the count, the
        ' database name and the selected company number.
        ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text &
            "SQL Query for selecting EXO debtors to upload to simPRO:" & vbNewLine &
               "---------------------------" & vbNewLine &
               sql & vbNewLine &
               "---------------------------" & vbNewLine &
                   "Debtors to be uploaded: " & NoOfDebtors.ToString & vbNewLine &
                   "EXO Database Name: " & EXOSQLDatabaseName & vbNewLine &
                   "simPRO Company ID: " & SelectedCompanyNo.ToString &
                   vbNewLine &
                   "---------------------------" & vbNewLine

        'add differently formatted part to textbox to upload debtors
        Try
            oledbconn.Open()

            Dim oledbcmd = New OleDb.OleDbCommand(sql, oledbconn)
            Dim oledbrdr As OleDb.OleDbDataReader

            oledbrdr = oledbcmd.ExecuteReader()
            ' Each row adds one line of the form AccNo, tab, Name. For example, account 1042 named
            ' "Acme" gives "1042<tab>Acme".
            While oledbrdr.Read()
                AccNo = oledbrdr("AccNo")
                Name = oledbrdr("Name")
                ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text &
                    AccNo.ToString & vbTab & Name & vbNewLine
            End While
            oledbrdr.Close()
        Catch ex As Exception
            ' A failure while listing is written into the preview itself. Rows added before the
            ' failure stay above the error text.
            ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text & "SQL Error Message: " & vbNewLine & ex.Message & vbNewLine
        End Try
        oledbconn.Close()

        ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text & "---------------------------"

    End Sub

    'show MYOB EXO Suppliers selected for upload to simPRO

    Private Sub ButtonPreviewCrUpload_Click(sender As Object, e As EventArgs) Handles ButtonPreviewCrUpload.Click

        ' Same flow as the debtor preview, but against CR_ACCS and filtered by
        ' CrWhereClauseTextBox.
        ViewXMLDialog.Show()
        Dim AccNo As Integer
        Dim Name As String
        Dim NoOfSuppliers As Integer
        ViewXMLDialog.DataSourceTextBox.Clear()
        ViewXMLDialog.Text = "Preview Upload of MYOB EXO Suppliers to simPRO"
        Dim sqlwhere As String = ""
        Dim oledbconn As New System.Data.OleDb.OleDbConnection(EXOSQLConnectionString)
        Dim sql As String
        If CrWhereClauseTextBox.TextLength > 0 Then
            sqlwhere = " and ( " & CrWhereClauseTextBox.Text & ")"
        End If

        'get total number of creditors to be uploaded
        Try
            oledbconn.Open()

            sql = ("select count(*) as Count from CR_ACCS where X_Simpro_ID is NULL ")
            If CrWhereClauseTextBox.TextLength > 0 Then
                sql = sql & sqlwhere
            End If
            Dim oledbcmd = New OleDb.OleDbCommand(sql, oledbconn)
            Dim oledbrdr As OleDb.OleDbDataReader

            oledbrdr = oledbcmd.ExecuteReader()
            While oledbrdr.Read()
                ' If this count query fails, the empty Catch leaves NoOfSuppliers at 0 in the
                ' header.
                NoOfSuppliers = oledbrdr("Count")
            End While
            oledbrdr.Close()
        Catch
            'no need to catch because this statement will have been made in main update code
        End Try
        oledbconn.Close()

        sql = ("Select AccNo, Name from CR_ACCS " & vbNewLine &
               "Where X_Simpro_ID is NULL " & sqlwhere & vbNewLine &
               "Order by Name ")

        'add number of records
        ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text &
        "SQL Query for selecting EXO creditors to upload to simPRO:" & vbNewLine &
           "---------------------------" & vbNewLine &
           sql & vbNewLine &
           "---------------------------" & vbNewLine &
               "Creditors to be uploaded: " & NoOfSuppliers.ToString & vbNewLine &
               "EXO Database Name: " & EXOSQLDatabaseName & vbNewLine &
               "simPRO Company ID: " & SelectedCompanyNo.ToString &
               vbNewLine &
               "---------------------------" & vbNewLine

        'add differently formatted part to textbox to upload creditors
        Try
            oledbconn.Open()

            Dim oledbcmd = New OleDb.OleDbCommand(sql, oledbconn)
            Dim oledbrdr As OleDb.OleDbDataReader

            oledbrdr = oledbcmd.ExecuteReader()
            While oledbrdr.Read()
                AccNo = oledbrdr("AccNo")
                Name = oledbrdr("Name")
                ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text &
                    AccNo.ToString & vbTab & Name & vbNewLine
            End While
            oledbrdr.Close()
        Catch ex As Exception
            ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text & "SQL Error Message: " & vbNewLine & ex.Message & vbNewLine
        End Try
        oledbconn.Close()

        ViewXMLDialog.DataSourceTextBox.Text = ViewXMLDialog.DataSourceTextBox.Text & "---------------------------"

    End Sub

End Class

''' <summary>
''' Walks a string one character at a time. Index starts at -1, so the first MoveNext moves to
''' position 0, and CharAtIndex reads the character at the current position.
''' </summary>
Public Class StringWalker
    Private _s As String
    Public Sub New(s As String)
        _s = s
        Index = -1
    End Sub

    Public Property Index As Integer
    Public Function MoveNext() As Boolean
        ' For "ab", the calls go -1 to 0 (True), 0 to 1 (True), then stop at 1 (False). For an
        ' empty string, Length-1 is -1, which equals the starting Index, so the first call returns
        ' False.
        If Index = _s.Length - 1 Then
            Return False
        Else
            Index = Index + 1
            Return True
        End If
    End Function
    ''' <summary>
    ''' Before the first successful MoveNext, Index is -1, and reading the string at that position
    ''' throws IndexOutOfRangeException. Index is a public property, so setting it from outside
    ''' moves where the walk continues.
    ''' </summary>
    Public Function CharAtIndex() As Char
        CharAtIndex = _s(Index)
    End Function
End Class
