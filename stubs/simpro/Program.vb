' Stand-in for the simPRO server. It answers syreDex's JSON-RPC requests on
' http://127.0.0.1:<port>/api/ from a JSON data file of companies and their records, after checking
' each request's OAuth 1.0a HMAC-SHA1 signature against its consumer key and secret. Exported flags
' and inserted contacts are kept while it runs, not written back to the file.
' Usage: mono simpro.exe <port> <consumer key> <consumer secret> <data file>
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization

Module Program
    Private ConsumerKey As String
    Private ConsumerSecret As String
    Private Data As Dictionary(Of String, Object)
    Private ReadOnly JSON As New JavaScriptSerializer With {.MaxJsonLength = Int32.MaxValue}

    ' Per record type: the ID field, then the fields a Search matches (name, number, email, order no).
    Private ReadOnly Fields As New Dictionary(Of String, String()) From {
        {"AccRecContact", {"AccRecContactID", "AccRecContactName", "Email"}},
        {"AccPayContact", {"AccPayContactID", "AccPayContactName", "Email"}},
        {"AccRecInvoice", {"AccRecInvoiceNo", "AccRecContactName", "Email", "OrderNo"}},
        {"AccRecPayment", {"AccRecPaymentNo", "AccRecContactName", "Email"}},
        {"AccPayInvoice", {"AccPayReceiptID", "AccPayContactName", "AccPayInvoiceNo", "Email", "OrderNo"}}}

    Sub Main(ByVal Args As String())
        ConsumerKey = Args(1)
        ConsumerSecret = Args(2)
        Data = JSON.DeserializeObject(IO.File.ReadAllText(Args(3)))
        Dim Listener As New Net.HttpListener()
        Listener.Prefixes.Add("http://127.0.0.1:" & Args(0) & "/api/")
        Listener.Start()
        Console.WriteLine("simPRO stand-in on http://127.0.0.1:" & Args(0) & "/api/")
        Do
            Dim Context As Net.HttpListenerContext = Listener.GetContext()
            Dim Reply As New Dictionary(Of String, Object) From {{"id", 0}, {"result", Nothing}, {"error", Nothing}}
            Try
                Dim Body As String = New IO.StreamReader(Context.Request.InputStream, Text.Encoding.UTF8).ReadToEnd()
                If SignatureOK(Context.Request) Then
                    Dim Request As Dictionary(Of String, Object) = JSON.DeserializeObject(Body)
                    Reply("result") = Answer(Request("method"), Request("params"))
                Else
                    Reply("error") = "OAuth signature does not check out"
                End If
            Catch ex As Exception
                Reply("error") = ex.Message
            End Try
            Dim Bytes() As Byte = Text.Encoding.UTF8.GetBytes(JSON.Serialize(Reply))
            Context.Response.ContentType = "application/json"
            Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Context.Response.Close()
        Loop
    End Sub

    Private Function SignatureOK(ByVal Request As Net.HttpListenerRequest) As Boolean
        Dim Header As String = Request.Headers("Authorization")
        If Header Is Nothing OrElse Not Header.StartsWith("OAuth ") Then Return False
        Dim OAuth As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        For Each Found As Match In Regex.Matches(Header, "(\w+)=""([^""]*)""")
            OAuth(Found.Groups(1).Value) = Uri.UnescapeDataString(Found.Groups(2).Value)
        Next
        Dim Signature As String = Nothing
        If Not OAuth.TryGetValue("oauth_signature", Signature) OrElse OAuth("oauth_consumer_key") <> ConsumerKey Then Return False
        OAuth.Remove("oauth_signature")
        Dim Parameters As String = String.Join("&", OAuth.Select(Function(P) Uri.EscapeDataString(P.Key) & "=" & Uri.EscapeDataString(P.Value)))
        Dim BaseString As String = Request.HttpMethod & "&" & Uri.EscapeDataString(Request.Url.GetLeftPart(UriPartial.Path)) & "&" & Uri.EscapeDataString(Parameters)
        Using HMAC As New Security.Cryptography.HMACSHA1(Text.Encoding.UTF8.GetBytes(Uri.EscapeDataString(ConsumerSecret) & "&"))
            Return Convert.ToBase64String(HMAC.ComputeHash(Text.Encoding.UTF8.GetBytes(BaseString))) = Signature
        End Using
    End Function

    Private Function Answer(ByVal Method As String, ByVal Params As Object()) As Object
        Select Case Method
            Case "CompanySearch"
                Return Companies().Select(Function(C) New Dictionary(Of String, Object) From {{"CompanyID", C("CompanyID")}, {"CompanyName", C("CompanyName")}}).ToArray()
            Case "VersionRetrieve"
                Return Data("Version")
            Case "CostCentreSearch"
                Return Records(Params(0), "CostCentre").Where(Function(R) IsLike(R("cost_centre_name"), "%" & Params(1) & "%")).ToArray()
            Case "CustomerInsert"
                Return Insert(Params(0), "AccRecContact", Params(1), "CompanyName", "Customer")
            Case "SupplierInsert"
                Return Insert(Params(0), "AccPayContact", Params(1), "SupplierName", "Supplier")
            Case "AccRecContactFlag"
                Return Flag(Params(0), "AccRecContact", Params(1), Nothing)
            Case "AccPayContactFlag"
                Return Flag(Params(0), "AccPayContact", Params(1)(0), Params(1)(1))
            Case "AccRecInvoiceFlag"
                Return Flag(Params(0), "AccRecInvoice", Params(1), Nothing)
            Case "AccRecPaymentFlag"
                Return Flag(Params(0), "AccRecPayment", Params(1), Nothing)
            Case "AccPayInvoiceFlag"
                Return Flag(Params(0), "AccPayInvoice", Params(1), Params(2))
        End Select

        Dim Found As Match = Regex.Match(Method, "^(\w+?)(RetrieveExport|RetrieveAll|Search)$")
        If Not Found.Success OrElse Not Fields.ContainsKey(Found.Groups(1).Value) Then Throw New ArgumentException("Unknown method " & Method)
        Dim RecordType As String = Found.Groups(1).Value
        Dim Result As IEnumerable(Of Dictionary(Of String, Object)) = Records(Params(0), RecordType)
        Select Case Found.Groups(2).Value
            Case "RetrieveExport"
                Result = Result.Where(Function(R) CStr(R("Export")) <> "1")
            Case "Search"
                Result = Result.Where(Function(R) Fields(RecordType).Any(Function(F) R.ContainsKey(F) AndAlso IsLike(R(F), Params(1))))
                If Params.Length >= 4 Then
                    Result = Result.Where(Function(R) String.CompareOrdinal(CStr(R("DateIssued")), Params(2)) >= 0 AndAlso String.CompareOrdinal(Left(CStr(R("DateIssued")), 10), Params(3)) <= 0)
                End If
        End Select
        Return Result.ToArray()
    End Function

    Private Function Companies() As IEnumerable(Of Dictionary(Of String, Object))
        Return CType(Data("Companies"), Object()).Cast(Of Dictionary(Of String, Object))()
    End Function

    Private Function Company(ByVal CompanyNo As Object) As Dictionary(Of String, Object)
        Return Companies().First(Function(C) CStr(C("CompanyID")) = CStr(CompanyNo))
    End Function

    Private Function Records(ByVal CompanyNo As Object, ByVal RecordType As String) As IEnumerable(Of Dictionary(Of String, Object))
        Return CType(Company(CompanyNo)(RecordType), Object()).Cast(Of Dictionary(Of String, Object))()
    End Function

    ''' <summary>
    ''' SQL's LIKE: % is any text and _ any one character, in any letter case.
    ''' </summary>
    Private Function IsLike(ByVal Value As Object, ByVal Pattern As String) As Boolean
        Dim Expression As String = "^" & Regex.Escape(Pattern).Replace("%", ".*").Replace("_", ".") & "$"
        Return Regex.IsMatch(CStr(If(Value, "")), Expression, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    End Function

    ''' <summary>
    ''' Adds a contact with the next ID; the insert's name field becomes the contact's name.
    ''' </summary>
    Private Function Insert(ByVal CompanyNo As Object, ByVal RecordType As String, ByVal Values As Dictionary(Of String, Object), ByVal NameField As String, ByVal ContactType As String) As Integer
        Dim IDField As String = Fields(RecordType)(0)
        Dim Existing As List(Of Object) = CType(Company(CompanyNo)(RecordType), Object()).ToList()
        Dim NewID As Integer = Existing.Cast(Of Dictionary(Of String, Object)).Select(Function(R) CInt(R(IDField))).DefaultIfEmpty(0).Max() + 1
        Dim Record As New Dictionary(Of String, Object)(Values)
        Record(IDField) = NewID.ToString()
        Record(Fields(RecordType)(1)) = Values(NameField)
        Record("Type") = ContactType
        Existing.Add(Record)
        Company(CompanyNo)(RecordType) = Existing.ToArray()
        Return NewID
    End Function

    ''' <summary>
    ''' Marks the record with this ID (and type, where given) exported.
    ''' </summary>
    Private Function Flag(ByVal CompanyNo As Object, ByVal RecordType As String, ByVal ID As Object, ByVal RecordKind As Object) As Boolean
        For Each Record In Records(CompanyNo, RecordType)
            If CStr(Record(Fields(RecordType)(0))) = CStr(ID) AndAlso (RecordKind Is Nothing OrElse CStr(Record("Type")) = CStr(RecordKind)) Then
                Record("Export") = "1"
                Return True
            End If
        Next
        Throw New ArgumentException(RecordType & " " & CStr(ID) & " not found")
    End Function

End Module
