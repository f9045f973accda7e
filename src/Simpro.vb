Imports System.Web.Script.Serialization

''' <summary>
''' The simPRO client: JSON-RPC requests to the server's /api/ endpoint, signed with OAuth 1.0a
''' (HMAC-SHA1, consumer key and secret, no token), and the company list read from it.
''' </summary>
Module Simpro
    Public simPROServer As String
    Public simPROOAuthKey As String
    Public simPROOAuthSecret As String
    Public simPROOAuthSecretBase64 As String

    Private simPROCompanies As Class_simPROCompanies

    ''' <summary>
    ''' The server setting with "https://" in front unless it already starts with a scheme.
    ''' </summary>
    Private Function simPROBaseURL(ByVal Server As String) As String
        If Server.Contains("://") Then Return Server.TrimEnd("/"c)
        Return "https://" & Server.TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' Posts one request and hands back the reply text. False when the request fails or the reply
    ''' carries an error.
    ''' </summary>
    Public Function simPRO_JSON_Query(ByVal Request As String, ByRef Response As String) As Boolean
        Try
            Dim URL As String = simPROBaseURL(simPROServer) & "/api/"
            Dim WebRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(URL)
            WebRequest.Method = "POST"
            WebRequest.ContentType = "application/json"
            WebRequest.Headers.Add("Authorization", OAuthHeader("POST", URL))
            Dim Body() As Byte = Text.Encoding.UTF8.GetBytes(Request)
            Using RequestStream As IO.Stream = WebRequest.GetRequestStream()
                RequestStream.Write(Body, 0, Body.Length)
            End Using
            Using WebResponse As System.Net.WebResponse = WebRequest.GetResponse()
                Using Reader As New IO.StreamReader(WebResponse.GetResponseStream(), Text.Encoding.UTF8)
                    Response = Reader.ReadToEnd()
                End Using
            End Using

            Dim JSSerialise As New JavaScriptSerializer With {.MaxJsonLength = Int32.MaxValue}
            Dim Reply As Dictionary(Of String, Object) = JSSerialise.DeserializeObject(Response)
            Return Reply.ContainsKey("result") AndAlso Reply("error") Is Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function OAuthHeader(ByVal Method As String, ByVal URL As String) As String
        Dim OAuthParameters As New SortedDictionary(Of String, String)(StringComparer.Ordinal) From {
            {"oauth_consumer_key", simPROOAuthKey},
            {"oauth_nonce", Guid.NewGuid().ToString("N")},
            {"oauth_signature_method", "HMAC-SHA1"},
            {"oauth_timestamp", CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString()},
            {"oauth_version", "1.0"}}
        Dim ParameterString As String = String.Join("&", OAuthParameters.Select(Function(P) P.Key & "=" & Uri.EscapeDataString(P.Value)))
        Dim BaseString As String = Method & "&" & Uri.EscapeDataString(URL) & "&" & Uri.EscapeDataString(ParameterString)
        Using HMAC As New System.Security.Cryptography.HMACSHA1(Text.Encoding.UTF8.GetBytes(Uri.EscapeDataString(If(simPROOAuthSecret, "")) & "&"))
            OAuthParameters.Add("oauth_signature", Convert.ToBase64String(HMAC.ComputeHash(Text.Encoding.UTF8.GetBytes(BaseString))))
        End Using
        Return "OAuth " & String.Join(",", OAuthParameters.Select(Function(P) P.Key & "=""" & Uri.EscapeDataString(P.Value) & """"))
    End Function

    ''' <summary>
    ''' Reads the company list from simPRO and keeps it, or keeps none when simPRO can't be reached.
    ''' </summary>
    Public Sub Load_simPRO_Companies()
        Dim Response As String = ""
        simPROCompanies = Nothing
        If simPRO_JSON_Query("{""id"":0,""method"":""CompanySearch"",""params"":[""""]}", Response) Then
            simPROCompanies = New JavaScriptSerializer().Deserialize(Of Class_simPROCompanies)(Response)
        End If
    End Sub

    Public Function GetCompanyCount() As Integer
        Load_simPRO_Companies()
        Return LoadedCompanyCount()
    End Function

    ''' <summary>
    ''' The ID of the company at this place in the list, or 0 when there is none.
    ''' </summary>
    Public Function GetCompanyID(ByVal Index As Integer) As Integer
        If Index < 0 OrElse Index >= LoadedCompanyCount() Then Return 0
        Return CInt(simPROCompanies.Result(Index).CompanyID)
    End Function

    Public Function GetCompanyName(ByVal Index As Integer) As String
        If Index < 0 OrElse Index >= LoadedCompanyCount() Then Return ""
        Return simPROCompanies.Result(Index).CompanyName
    End Function

    ''' <summary>
    ''' The place of the company in the list, or -1 when it is not there.
    ''' </summary>
    Public Function GetCompanyIndex(ByVal CompanyID As Integer) As Integer
        For Index As Integer = 0 To LoadedCompanyCount() - 1
            If GetCompanyID(Index) = CompanyID Then Return Index
        Next
        Return -1
    End Function

    Private Function LoadedCompanyCount() As Integer
        If simPROCompanies Is Nothing OrElse simPROCompanies.Result Is Nothing Then Return 0
        Return simPROCompanies.Result.Length
    End Function

    ''' <summary>
    ''' The simPRO version and country as text, or "" when the connection fails.
    ''' </summary>
    Public Function Is_simPROConnectionOK() As String
        Dim Response As String = ""
        If Not simPRO_JSON_Query("{""id"":0,""method"":""VersionRetrieve"",""params"":[]}", Response) Then Return ""
        Dim Version As Class_simPROVersion = New JavaScriptSerializer().Deserialize(Of Class_simPROVersion)(Response)
        Return "simPRO version " & Version.Result.VersionNumber & " (" & Version.Result.Country & ")"
    End Function

    ''' <summary>
    ''' The server's web page, where a user can test their login.
    ''' </summary>
    Public Function Create_simPRO_User_URL(ByVal Server As String) As String
        Return simPROBaseURL(If(Server, "")) & "/"
    End Function

    ''' <summary>
    ''' simPRO sends amounts as text with a full stop for the decimal point; empty text is 0.
    ''' </summary>
    Public Function StringToDouble(ByVal Amount As String) As Double
        If String.IsNullOrEmpty(Amount) Then Return 0
        Return Double.Parse(Amount, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Sub Flag_Debtor(ByVal ContactID As String, ByVal CompanyNo As Integer)
        Flag("AccRecContactFlag", CompanyNo, """" & ContactID & """")
    End Sub

    ''' <summary>
    ''' ContactID arrives as the JSON array [id,"Type"].
    ''' </summary>
    Public Sub Flag_Creditor(ByVal ContactID As String, ByVal CompanyNo As Integer)
        Flag("AccPayContactFlag", CompanyNo, ContactID)
    End Sub

    Public Sub Flag_DebtorInvoice(ByVal InvoiceNo As String, ByVal CompanyNo As Integer)
        Flag("AccRecInvoiceFlag", CompanyNo, """" & InvoiceNo & """")
    End Sub

    Public Sub Flag_DebtorPayment(ByVal PaymentNo As String, ByVal CompanyNo As Integer)
        Flag("AccRecPaymentFlag", CompanyNo, """" & PaymentNo & """")
    End Sub

    Public Sub Flag_SupplierInvoice(ByVal ReceiptID As String, ByVal InvoiceType As String, ByVal CompanyNo As Integer)
        Flag("AccPayInvoiceFlag", CompanyNo, """" & ReceiptID & """,""" & InvoiceType & """")
    End Sub

    ''' <summary>
    ''' Marks a record exported in simPRO, except in No Flag mode.
    ''' </summary>
    Private Sub Flag(ByVal Method As String, ByVal CompanyNo As Integer, ByVal Parameters As String)
        If Form1.NoFlagDebugMode Then Exit Sub
        Dim Response As String = ""
        simPRO_JSON_Query("{""id"":0,""method"":""" & Method & """,""params"":[" & CompanyNo.ToString & "," & Parameters & "]}", Response)
    End Sub

End Module
