Module Connectivity

    ''' <summary>
    ''' The OLE DB connection string for a SQL Server database. A server may carry its port after a
    ''' comma, as in "host,1433".
    ''' </summary>
    Public Function SQLConnectionString(ByVal SQLServer As String, ByVal DatabaseName As String, ByVal UserName As String, ByVal Password As String) As String
        Return "Provider=SQLOLEDB;Data Source=" & SQLServer & ";Initial Catalog=" & DatabaseName & ";User ID=" & UserName & ";Password=" & Password & ";"
    End Function

    ''' <summary>
    ''' True when a connection with these details opens.
    ''' </summary>
    Public Function IsSQLConnectionOK(ByVal SQLServer As String, ByVal DatabaseName As String, ByVal UserName As String, ByVal Password As String) As Boolean
        Dim con As New OleDb.OleDbConnection(SQLConnectionString(SQLServer, DatabaseName, UserName, Password))
        Try
            con.Open()
            Return True
        Catch ex As Exception
            Return False
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' True when the URL answers a request, whatever page it sends.
    ''' </summary>
    Public Function IsInternetConnectionAvailable(ByVal URL As String) As Boolean
        Try
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(URL)
            request.Timeout = 10000
            request.GetResponse().Close()
            Return True
        Catch ex As System.Net.WebException When ex.Response IsNot Nothing
            ' An error page still proves the connection.
            ex.Response.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
