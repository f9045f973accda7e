' Moves records between a JSON service reached through simPRO_JSON_Query and a database reached
' over OleDb through Form1.EXOSQLConnectionString. Each Load_ method sends a search request, keeps
' the raw reply in a module string and deserializes it into a module object, which the matching
' Count_ and Post_ methods then read, so a Load_ must succeed before its Post_ runs. The Post_
' methods look up database accounts and periods, check each record with
' TransactionValidationDescription, write headers, lines and allocations through helper routines,
' log failures on Form1, and pass handled records to the Flag_ routines. The Upload and Set
' methods work the other way: they send one database account as a new service record and store the
' returned id on that account.
Imports System.Data.OleDb
Imports System.Web.Script.Serialization

Module SimproExo
    ''' <summary>
    ''' Raw reply text of the last query made by the matching Load_ method. Each Load_ clears its
    ''' string before the query, so after a failed query the string holds only what the query left
    ''' in it, while the parsed object below keeps its earlier value.
    ''' </summary>
    Public JSON_Clients_String As String
    Public JSON_Suppliers_String As String
    Public JSON_ClientInvoices_String As String
    Public JSON_ClientPayments_String As String
    Public JSON_SupplierInvoices_String As String

    ''' <summary>
    ''' Parsed results shared by the Load_, Count_ and Post_ methods. Each stays Nothing until its
    ''' Load_ deserializes a reply, and only a successful query replaces it, so a failed reload
    ''' leaves the previous list in place for the Post_ methods.
    ''' </summary>
    Public simPROCustomers As Class_simPROCustomers
    Public simPROSuppliers As Class_simPROSuppliers
    Public simPROCustomerInvoices As Class_simPROCustomerInvoices
    Public simPROCustomerPayments As Class_simPROCustomerPayments
    Public simPROSupplierInvoices As Class_simPROSupplierInvoices
    Public simPROCostCentres As Class_simPROCostCentres

    ''' <summary>
    ''' Builds a request with id 0, the given method name and params [CompanyNo, SearchString]. For
    ''' example, method X, company 2 and search abc give {"id":0,"method":"X","params":[2,"abc"]}.
    ''' Only when the query reports success is the reply parsed into simPROCustomers; otherwise
    ''' simPROCustomers keeps whatever an earlier call left.
    ''' </summary>
    Public Sub Load_Clients(ByVal SearchCommand As String, ByVal CompanyNo As Integer, ByVal SearchString As String)
        Dim strJSON As String = "{""id"":0,""method"":""" & SearchCommand & """,""params"":[" & CompanyNo.ToString & ",""" & SearchString & """]}"
        JSON_Clients_String = ""

        Dim bRet As Boolean = simPRO_JSON_Query(strJSON, JSON_Clients_String)

        If bRet = True Then
            Dim JSSerialise As JavaScriptSerializer = New JavaScriptSerializer()
            ' The serializer's default length limit makes Deserialize throw on long replies;
            ' raising it to Int32.MaxValue lets a full result list parse.
            JSSerialise.MaxJsonLength = Int32.MaxValue

            simPROCustomers = JSSerialise.Deserialize(Of Class_simPROCustomers)(JSON_Clients_String)
        End If


    End Sub

    ''' <summary>
    ''' Returns the number of loaded customers. When simPROCustomers or its Result is Nothing, the
    ''' exception from reading Length is caught and 0 is returned. The function has no declared
    ''' type, so the Integer comes back as Object.
    ''' </summary>
    Public Function Count_Clients()
        Dim CustCount As Integer = 0
        Try
            CustCount = simPROCustomers.Result.Length
        Catch
        End Try
        Return CustCount
    End Function

    ''' <summary>
    ''' Same request shape and failure rule as Load_Clients; fills JSON_Suppliers_String and
    ''' simPROSuppliers.
    ''' </summary>
    Public Sub Load_Suppliers(ByVal SearchCommand As String, ByVal CompanyNo As Integer, ByVal SearchString As String)
        Dim strJSON As String = "{""id"":0,""method"":""" & SearchCommand & """,""params"":[" & CompanyNo.ToString & ",""" & SearchString & """]}"
        JSON_Suppliers_String = ""

        Dim bRet As Boolean = simPRO_JSON_Query(strJSON, JSON_Suppliers_String)

        If bRet = True Then
            Dim JSSerialise As JavaScriptSerializer = New JavaScriptSerializer()
            JSSerialise.MaxJsonLength = Int32.MaxValue

            simPROSuppliers = JSSerialise.Deserialize(Of Class_simPROSuppliers)(JSON_Suppliers_String)
        End If

    End Sub

    ''' <summary>
    ''' Count of loaded suppliers, 0 when nothing is loaded, returned as Object like Count_Clients.
    ''' </summary>
    Public Function Count_Suppliers()
        Dim SuppCount As Integer = 0
        Try
            SuppCount = simPROSuppliers.Result.Length
        Catch
        End Try
        Return SuppCount
    End Function

    ''' <summary>
    ''' Same request shape and failure rule as Load_Clients; fills the client invoice string and
    ''' simPROCustomerInvoices, which Post_DebtorInvoices reads.
    ''' </summary>
    Public Sub Load_DrInvoices(ByVal SearchCommand As String, ByVal CompanyNo As Integer, ByVal SearchString As String)
        Dim strJSON As String = "{""id"":0,""method"":""" & SearchCommand & """,""params"":[" & CompanyNo.ToString & ",""" & SearchString & """]}"
        JSON_ClientInvoices_String = ""

        Dim bRet As Boolean = simPRO_JSON_Query(strJSON, JSON_ClientInvoices_String)

        If bRet = True Then
            Dim JSSerialise As JavaScriptSerializer = New JavaScriptSerializer()
            JSSerialise.MaxJsonLength = Int32.MaxValue

            simPROCustomerInvoices = JSSerialise.Deserialize(Of Class_simPROCustomerInvoices)(JSON_ClientInvoices_String)

        End If

    End Sub

    ''' <summary>
    ''' Count of loaded client invoices, 0 when simPROCustomerInvoices or its Result is Nothing.
    ''' </summary>
    Public Function Count_DrInvoices()
        Dim CustInvoiceCount As Integer = 0
        Try
            CustInvoiceCount = simPROCustomerInvoices.Result.Length
        Catch
        End Try
        Return CustInvoiceCount
    End Function

    ''' <summary>
    ''' Same request shape and failure rule as Load_Clients; fills the client payment string and
    ''' simPROCustomerPayments, which Post_DebtorPayments reads.
    ''' </summary>
    Public Sub Load_DrPayments(ByVal SearchCommand As String, ByVal CompanyNo As Integer, ByVal SearchString As String)
        Dim strJSON As String = "{""id"":0,""method"":""" & SearchCommand & """,""params"":[" & CompanyNo.ToString & ",""" & SearchString & """]}"
        JSON_ClientPayments_String = ""

        Dim bRet As Boolean = simPRO_JSON_Query(strJSON, JSON_ClientPayments_String)

        If bRet = True Then
            Dim JSSerialise As JavaScriptSerializer = New JavaScriptSerializer()
            JSSerialise.MaxJsonLength = Int32.MaxValue

            simPROCustomerPayments = JSSerialise.Deserialize(Of Class_simPROCustomerPayments)(JSON_ClientPayments_String)
        End If


    End Sub

    ''' <summary>
    ''' Count of loaded client payments, 0 when nothing has been parsed.
    ''' </summary>
    Public Function Count_DrPayments()
        Dim ClientPaymentCount As Integer = 0
        Try
            ClientPaymentCount = simPROCustomerPayments.Result.Length
        Catch
        End Try
        Return ClientPaymentCount
    End Function

    ''' <summary>
    ''' Same request shape and failure rule as Load_Clients; fills the supplier invoice string and
    ''' simPROSupplierInvoices, which Post_SupplierInvoices reads.
    ''' </summary>
    Public Sub Load_CrInvoices(ByVal SearchCommand As String, ByVal CompanyNo As Integer, ByVal SearchString As String)
        Dim strJSON As String = "{""id"":0,""method"":""" & SearchCommand & """,""params"":[" & CompanyNo.ToString & ",""" & SearchString & """]}"
        JSON_SupplierInvoices_String = ""

        Dim bRet As Boolean = simPRO_JSON_Query(strJSON, JSON_SupplierInvoices_String)

        If bRet = True Then
            Dim JSSerialise As JavaScriptSerializer = New JavaScriptSerializer()
            JSSerialise.MaxJsonLength = Int32.MaxValue

            simPROSupplierInvoices = JSSerialise.Deserialize(Of Class_simPROSupplierInvoices)(JSON_SupplierInvoices_String)
        End If

    End Sub

    ''' <summary>
    ''' Fetches the URL with a plain GET, reads the whole body as text, and returns it with stray
    ''' ampersands escaped so that an XML parser can load it. The Finally closes the response
    ''' whether reading succeeds or not. A request or read error still reaches the caller, because
    ''' there is no Catch.
    ''' </summary>
    Function GetCleanedXMLQuery(ByVal URLQuery As String) As String
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim ResponseString As String
        Try
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(URLQuery)
            response = request.GetResponse()
            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(response.GetResponseStream())

            ResponseString = sr.ReadToEnd()
        Finally
            If response IsNot Nothing Then
                response.Close()
            End If
        End Try

        ' Every & that does not already start quot;, apos;, amp;, lt;, gt; or a # reference
        ' becomes &amp;. For example, "Fish & Chips" becomes "Fish &amp; Chips", "&amp;" stays as
        ' it is, and "&nbsp;" becomes "&amp;nbsp;". The # branch matches lazily up to the next
        ' semicolon, so &# followed by any text and a ; is left alone.
        Dim cleanedXML As String = System.Text.RegularExpressions.Regex.Replace(ResponseString, "&(?!quot;|apos;|amp;|lt;|gt;|#x?.*?;)", "&amp;")

        Return cleanedXML

    End Function

    ''' <summary>
    ''' Count of loaded supplier invoices, 0 when simPROSupplierInvoices or its Result is Nothing.
    ''' </summary>
    Public Function Count_CrInvoices()
        Dim CustInvoiceCount As Integer = 0
        Try
            CustInvoiceCount = simPROSupplierInvoices.Result.Length
        Catch
        End Try
        Return CustInvoiceCount
    End Function

    ''' <summary>
    ''' Always sends method CostCentreSearch. The params go in the order [CompanyNo, SearchString],
    ''' although the arguments arrive the other way round. The reply goes to a local string, not a
    ''' module field. This serializer keeps its default length limit, so a very long reply makes
    ''' Deserialize throw to the caller.
    ''' </summary>
    Public Sub Load_Departments(ByVal SearchString As String, ByVal CompanyNo As Integer)
        Dim strJSON As String = "{""id"":0,""method"":""CostCentreSearch"",""params"":[" & CompanyNo.ToString & ",""" & SearchString & """]}"
        Dim strResult As String = ""

        Dim bRet As Boolean = simPRO_JSON_Query(strJSON, strResult)

        If bRet = True Then
            Dim JSSerialise As JavaScriptSerializer = New JavaScriptSerializer()

            simPROCostCentres = JSSerialise.Deserialize(Of Class_simPROCostCentres)(strResult)
        End If


    End Sub

    ''' <summary>
    ''' Count of loaded cost centres, 0 when simPROCostCentres or its Result is Nothing.
    ''' </summary>
    Public Function Count_Departments()
        Dim DepartmentCount As Integer = 0
        Try
            DepartmentCount = simPROCostCentres.Result.Length
        Catch
        End Try
        Return DepartmentCount
    End Function

    ''' <summary>
    ''' Removes spaces, slashes, backslashes and hyphens. With a company number above 0, the name is
    ''' cut to 19 characters and gets "_" plus the number; otherwise it is cut to 23 characters. For
    ''' example, "Plant Hire - North/West" with company 12 becomes "PlantHireNorthWest" (18
    ''' characters), then "PlantHireNorthWest_12". Left returns shorter strings whole, so short
    ''' names are not padded. Underscores and other characters are kept.
    ''' </summary>
    Public Function GetStockcodeFromDepartment(ByVal DepartmentName As String, ByVal SelectedCompanyNo As Integer) As String
        Dim sRet As String = DepartmentName
        sRet = Replace(sRet, " ", "")
        sRet = Replace(sRet, "/", "")
        sRet = Replace(sRet, "\", "")
        sRet = Replace(sRet, "-", "")
        If SelectedCompanyNo > 0 Then
            sRet = Left(sRet, 19) & "_" & SelectedCompanyNo.ToString
        Else
            sRet = Left(sRet, 23)
        End If


        Return sRet
    End Function

    ''' <summary>
    ''' Creates one stock item per loaded cost centre. All items share a batch number one above the
    ''' stored last batch, which is how GetDepartmentList lists what this run added. Creates none
    ''' until a Load_Departments has filled simPROCostCentres.
    ''' </summary>
    Public Function Process_Departments(ByVal SelectedCompanyNo As Integer)
        ' The batch number is read once, before the loop, so every item created in this call
        ' shares it. GetLastDepartmentNo gives 0 on failure, which makes the batch 1. This
        ' function does not store the new number back.
        Dim iCount As Integer = 0
        Dim iDepartmentBatchNo As Integer = GetLastDepartmentNo(Form1.EXOSQLConnectionString) + 1

        Dim sStockCode As String

        ' Result Is Nothing = False is the same test as IsNot Nothing. With no loaded list, the
        ' loop is skipped and 0 is returned.
        If simPROCostCentres IsNot Nothing AndAlso simPROCostCentres.Result Is Nothing = False Then
            For Each D In simPROCostCentres.Result
                Dim sDepartment As String = Trim(D.cost_centre_name)
                Dim sIncomeAccount As String = D.income_account
                Dim sExpenseAccount As String = D.expense_account
                Dim iDepartmentID As Integer = D.cost_centre_id

                ' The stock code is taken from the bare name before the company suffix is added to
                ' sDepartment below. In the other order the "_" would survive the stripping:
                ' "Electrical" with company 2 would give the code "Electrical_2_2" instead of
                ' "Electrical_2".
                If Form1.AddCompanyIDtoDept = True Then
                    sStockCode = GetStockcodeFromDepartment(sDepartment, SelectedCompanyNo)

                Else
                    sStockCode = GetStockcodeFromDepartment(sDepartment, 0)

                End If

                ' The description stored for the item gets the same "_" and company number as the
                ' stock code, but it is not stripped or cut.
                If Form1.AddCompanyIDtoDept = True Then
                    sDepartment = sDepartment & "_" & SelectedCompanyNo.ToString
                End If

                ' iCount adds up the value each AddNewDepartment call returns. That value is the
                ' procedure's NewStockItem output, or 0 when the call fails, so a failed item adds
                ' nothing.
                iCount += AddNewDepartment(Form1.EXOSQLConnectionString, sStockCode, sDepartment, sIncomeAccount, sExpenseAccount, iDepartmentID, iDepartmentBatchNo)

            Next

        End If
        Return iCount

    End Function

    ''' <summary>
    ''' Needs a successful Load_Clients first, because simPROCustomers.Result is read with no
    ''' Nothing check. Each customer's postal and delivery addresses are converted to separate
    ''' lines. The customer is merged as debtor code "CLI" plus the contact id when export is on and
    ''' skip is off. It is flagged when either setting is on and Flag is True, so a skipped customer
    ''' is flagged without being written.
    ''' </summary>
    Public Sub Post_Clients(ByVal CompanyNo As Integer, ByVal Flag As Boolean)

        For Each C In simPROCustomers.Result

            Dim NumEXOMailAddressLines As Integer

            Dim sFirstName As String = C.FirstName
            Dim sLastName As String = C.LastName
            Dim sAccRecContactName As String = C.AccRecContactName
            Dim sMailAddress As String = C.MailAddress
            Dim sMailSuburb As String = C.MailSuburb
            Dim sMailState As String = C.MailState
            Dim sMailPostcode As String = C.MailPostcode
            Dim sAddress As String = C.HomeAddress
            Dim sHomeSuburb As String = C.HomeSuburb
            Dim sHomeState As String = C.HomeState
            Dim sHomePostcode As String = C.HomePostcode
            Dim sHomeCountry As String = C.HomeCountry
            Dim sPhone1 As String = C.Phone1
            Dim sPhone2 As String = C.Phone2
            Dim sFax As String = C.Fax
            Dim sMobile As String = C.Mobile
            Dim sEmail As String = C.Email
            Dim sPaymentTerms As String = C.PaymentTerm
            Dim sPaymentTermsType As String = C.PaymentTermType
            Dim sWebsite As String = C.Website
            Dim sNotes As String = C.Notes
            Dim sTaxRegNo As String = C.TaxNumber
            Dim sAccRecContactID As String = C.AccRecContactID
            Dim sLabourRate As String = C.LabourRate
            Dim sMaterialMarkup As String = C.MaterialMarkup
            Dim sDiscount As String = C.Discount
            Dim sOnStop As String = C.OnStop
            Dim dCreditLimit As Double = C.CreditLimit
            Dim sCompanyGroupID As String = C.CompanyGroupID

            Dim sEXOAddress1 As String = ""
            Dim sEXOAddress2 As String = ""
            Dim sEXOAddress3 As String = ""
            Dim sEXOAddress4 As String = ""
            Dim sEXOAddress5 As String = ""

            Dim sEXOAddress1_2 As String = ""
            Dim sEXOAddress2_2 As String = ""
            Dim sEXOAddress3_2 As String = ""
            Dim sEXOAddress4_2 As String = ""
            Dim sEXOAddress5_2 As String = ""
            Dim sEXOAddress6_2 As String = ""

            ' The profile value is read once per customer. With "Y" the postal address may use
            ' five lines, otherwise four, and the last usable line holds suburb and state.
            If EXO_GetProfileValue(Form1.EXOSQLConnectionString, "ADDITIONAL_POSTAL_ADDRESS_ROW") = "Y" Then
                NumEXOMailAddressLines = 5
            Else
                NumEXOMailAddressLines = 4
            End If

            ' The postal address is built without the postcode, which Merge_Debtor receives
            ' separately as sMailPostcode. The delivery address gets six lines and has the
            ' postcode on its suburb line. The literal "" stands in for the sixth postal output,
            ' so that value is dropped.
            Convert_simPRO_Address_to_EXO(sMailAddress, sMailSuburb, sMailState, sMailPostcode, sEXOAddress1, sEXOAddress2, sEXOAddress3, sEXOAddress4, sEXOAddress5, "", NumEXOMailAddressLines, False)
            Convert_simPRO_Address_to_EXO(sAddress, sHomeSuburb, sHomeState, sHomePostcode, sEXOAddress1_2, sEXOAddress2_2, sEXOAddress3_2, sEXOAddress4_2, sEXOAddress5_2, sEXOAddress6_2, 6, True)

            ' Export and skip settings are looked up by the bare contact id under the client
            ' record type.
            Dim bExport As Boolean = GetExportValue(RecordType_Client, sAccRecContactID)
            Dim bSkip As Boolean = GetSkipValue(RecordType_Client, sAccRecContactID)

            If bExport = True And bSkip = False Then
                ' Debtor code "CLI" plus contact id is the same code that Post_DebtorPayments and
                ' Post_DebtorInvoices give to GetEXODrAccNo, so their lookups use the key written
                ' here.
                Merge_Debtor(Form1.EXOSQLConnectionString, "CLI" & sAccRecContactID, sAccRecContactName, sEXOAddress1, sEXOAddress2, sEXOAddress3, sEXOAddress4, sEXOAddress5, sMailPostcode, sEXOAddress1_2, sEXOAddress2_2, sEXOAddress3_2, sEXOAddress4_2, sEXOAddress5_2, sEXOAddress6_2, sPhone1, sFax, sEmail, sNotes, sTaxRegNo, sWebsite)

            End If

            ' Flag_Debtor gets the bare contact id without the CLI prefix. With Flag False, no
            ' customer is flagged, whatever the settings say.
            If (bExport = True Or bSkip = True) And Flag = True Then
                Flag_Debtor(sAccRecContactID, CompanyNo)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Works like Post_Clients, for suppliers and contractors. Its locals are declared once,
    ''' outside the loop. Each one is reassigned on every pass, and Convert_simPRO_Address_to_EXO
    ''' sets all of its outputs on every call, so no value carries from one record to the next.
    ''' </summary>
    Public Sub Post_Suppliers(ByVal CompanyNo As Integer, ByVal Flag As Boolean)


        Dim sRecordType As String

        'Field Definitions
        Dim sAccPayContactName As String


        Dim sMailAddress As String
        Dim sMailSuburb As String
        Dim sMailState As String
        Dim sMailPostcode As String
        Dim sAddress As String
        Dim sHomeSuburb As String
        Dim sHomeState As String
        Dim sHomePostcode As String
        Dim sHomeCountry As String
        Dim sPhone1 As String
        Dim sFax As String
        Dim sMobile As String
        Dim sEmail As String
        Dim sPaymentTerms As String
        Dim sPaymentTermsType As String
        Dim sWebsite As String
        Dim sNotes As String
        Dim sAccPayContactID As String
        Dim sTaxRegNo As String
        Dim sAccountName As String
        Dim sBSB As String
        Dim sACCNO As String
        Dim sAccount As String
        Dim sType As String


        Dim sEXOAddress1_1 As String = ""
        Dim sEXOAddress2_1 As String = ""
        Dim sEXOAddress3_1 As String = ""
        Dim sEXOAddress4_1 As String = ""
        Dim sEXOAddress5_1 As String = ""

        Dim sEXOAddress1_2 As String = ""
        Dim sEXOAddress2_2 As String = ""
        Dim sEXOAddress3_2 As String = ""
        Dim sEXOAddress4_2 As String = ""
        Dim sEXOAddress5_2 As String = ""
        Dim sEXOAddress6_2 As String = ""

        Dim NumEXOMailAddressLines As Integer

        For Each S In simPROSuppliers.Result

            sAccPayContactName = S.AccPayContactName
            sMailAddress = S.MailAddress
            sMailSuburb = S.MailSuburb
            sMailState = S.MailState
            sMailPostcode = S.MailPostcode
            sAddress = S.HomeAddress
            sHomeSuburb = S.HomeSuburb
            sHomeState = S.HomeState
            sHomePostcode = S.HomePostcode
            sHomeCountry = S.HomeCountry
            sPhone1 = S.Phone1
            sFax = S.Fax
            sMobile = S.Mobile
            sEmail = S.Email
            sPaymentTerms = S.PaymentTerm
            sPaymentTermsType = S.PaymentTermType
            sWebsite = S.Website
            sNotes = S.Notes
            sAccPayContactID = S.AccPayContactID
            sTaxRegNo = S.TaxNumber
            sAccountName = S.AccountName
            sBSB = S.BSB
            sACCNO = S.AccountNo
            sAccount = S.Account
            sType = S.Type

            ' The profile is read again for every supplier. "Y" allows five postal lines, anything
            ' else four.
            If EXO_GetProfileValue(Form1.EXOSQLConnectionString, "ADDITIONAL_POSTAL_ADDRESS_ROW") = "Y" Then
                NumEXOMailAddressLines = 5
            Else
                NumEXOMailAddressLines = 4
            End If

            Convert_simPRO_Address_to_EXO(sMailAddress, sMailSuburb, sMailState, sMailPostcode, sEXOAddress1_1, sEXOAddress2_1, sEXOAddress3_1, sEXOAddress4_1, sEXOAddress5_1, "", NumEXOMailAddressLines, False)
            Convert_simPRO_Address_to_EXO(sAddress, sHomeSuburb, sHomeState, sHomePostcode, sEXOAddress1_2, sEXOAddress2_2, sEXOAddress3_2, sEXOAddress4_2, sEXOAddress5_2, sEXOAddress6_2, 6, True)

            ' Any Type other than the exact text Supplier, including an empty one, is treated as a
            ' contractor, both for the export settings and for the CON code prefix.
            If sType = "Supplier" Then
                sRecordType = RecordType_Supplier
            Else
                sRecordType = RecordType_Contractor
            End If

            Dim bExport As Boolean = GetExportValue(sRecordType, sAccPayContactID)
            Dim bSkip As Boolean = GetSkipValue(sRecordType, sAccPayContactID)

            If bExport = True And bSkip = False Then
                Dim sCardID As String
                If sType = "Supplier" Then
                    sCardID = "SUP"
                Else
                    sCardID = "CON"
                End If

                ' The creditor code is the prefix plus the contact id, for example SUP57 or CON57.
                ' Post_SupplierInvoices builds the same form for GetEXOCrAccNo from the invoice's
                ' own Type. Bank account name, BSB and account number are passed along with the
                ' address and contact fields.
                Merge_Creditor(Form1.EXOSQLConnectionString, sCardID & sAccPayContactID, sAccPayContactName, sEXOAddress1_1, sEXOAddress2_1, sEXOAddress3_1, sEXOAddress4_1, sEXOAddress5_1, sMailPostcode, sEXOAddress1_2, sEXOAddress2_2, sEXOAddress3_2, sEXOAddress4_2, sEXOAddress5_2, sEXOAddress6_2, sPhone1, sFax, sEmail, sNotes, sTaxRegNo, sWebsite, 0, sBSB, sACCNO, sAccountName)

            End If

            If (bExport = True Or bSkip = True) And Flag = True Then
                ' Flag_Creditor gets a JSON array text of id and type: contact 57 of type Supplier
                ' gives [57,"Supplier"].
                Dim ContactID As String = "[" & sAccPayContactID & ",""" & sType & """]"

                Flag_Creditor(ContactID, CompanyNo)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Needs a successful Load_DrPayments first. Each payment is matched to the debtor for "CLI"
    ''' plus its contact id and to the period of its issue date. Validation runs only for payments
    ''' with export on and skip off; others go straight to flagging. A valid payment is posted as
    ''' one negative amount for the total of its invoice amounts and is then allocated to each
    ''' invoice that can be found. A payment that fails validation is written to Form1's exception
    ''' log and is not flagged.
    ''' </summary>
    Public Sub Post_DebtorPayments(ByVal CompanyNo As Integer)

        For Each C In simPROCustomerPayments.Result

            Dim sFirstName As String
            Dim sLastName As String
            Dim dtDateIssued As Date

            Dim sAccRecContactName As String
            Dim sMailAddress As String
            Dim sMailSuburb As String
            Dim sMailState As String
            Dim sMailPostcode As String
            Dim sMailCountry As String
            Dim sPhone1 As String
            Dim sPhone2 As String
            Dim sFax As String
            Dim sMobile As String
            Dim sEmail As String
            Dim sNotes As String
            Dim sAccRecContactID As String
            Dim sAccountNo As String
            Dim sAccRecPaymentNo As String
            Dim sPaymentMethod As String

            Dim iAllocNo As Integer
            Dim dAmountDue As Double
            Dim sInvoiceNo As String
            Dim sJobNo As String
            Dim iInvoiceSeqno As Integer
            Dim iTransactionSeqno As Integer
            Dim iGLBranch As Integer
            Dim iGLSubCode As Integer
            Dim iGLCode As Integer
            Dim iDepositStatus As Integer = 0
            Dim iSOSeqno As Integer = 0
            Dim iPayMethod As Integer

            Dim AllocationAmount As Double
            Dim sValidationMessage As String
            Dim bExport As Boolean
            Dim bSkip As Boolean
            Dim iPeriodSeqno As Integer

            Dim sExceptionMessage As String
            Dim iDrAccNo As Integer

            Dim drInvoice As simPROCustomerPaymentInvoice

            Dim sSimPROID As String

            ' Leading zeros and spaces are trimmed from invoice numbers before the lookup:
            ' "000123" and " 0123" both become "123", and "0000" becomes an empty string.
            Dim StringsToTrim(1) As Char

            StringsToTrim(0) = "0"
            StringsToTrim(1) = " "

            ' Reset on every pass, so a failure message from the previous payment cannot block
            ' this one.
            sValidationMessage = ""

            sFirstName = C.FirstName
            sLastName = C.LastName
            sAccRecContactName = C.AccRecContactName
            sMailAddress = C.MailAddress
            sMailSuburb = C.MailSuburb
            sMailState = C.MailState
            sMailPostcode = C.MailPostcode
            sMailCountry = C.MailCountry
            sPhone1 = C.Phone1
            sPhone2 = C.Phone2
            sFax = C.Fax
            sMobile = C.Mobile
            sEmail = C.Email
            sNotes = C.Notes
            sAccRecContactID = C.AccRecContactID
            sAccRecPaymentNo = C.AccRecPaymentNo
            sAccountNo = C.AccountNo

            ' dtDateIssued has no initializer, and VB keeps loop-body locals between passes, so a
            ' failed conversion sets the empty Date rather than keep the previous payment's date.
            Try
                dtDateIssued = C.DateIssued
            Catch ex As Exception
                dtDateIssued = Nothing
            End Try

            sPaymentMethod = C.PaymentMethod

            ' An account number below 0 is what TransactionValidationDescription reports as a
            ' missing debtor.
            iDrAccNo = GetEXODrAccNo(Form1.EXOSQLConnectionString, "CLI" & sAccRecContactID)

            ' Export and skip are keyed by the payment number, not the contact id.
            bExport = GetExportValue(RecordType_ClientPayment, sAccRecPaymentNo)
            bSkip = GetSkipValue(RecordType_ClientPayment, sAccRecPaymentNo)

            ' Ledger "D" selects debtor periods. A date that failed to convert reaches this call
            ' as the empty Date.
            iPeriodSeqno = GetEXOPeriodSeqno(Form1.EXOSQLConnectionString, dtDateIssued, "D")

            If bExport = True And bSkip = False Then
                sValidationMessage = TransactionValidationDescription("D", iPeriodSeqno, iDrAccNo, sAccRecPaymentNo)
            End If

            If sValidationMessage = "" Then
                If bExport = True And bSkip = False Then

                    ' Reset for each payment before the first loop totals its invoice amounts. For
                    ' example, 100 and 50.50 give 150.50, which CreateDebtorPayment receives as
                    ' -150.50.
                    AllocationAmount = 0

                    'Get Total Amount of Allocations

                    For Each drInvoice In C.Invoices
                        dAmountDue = StringToDouble(drInvoice.Amount)
                        AllocationAmount += dAmountDue
                    Next

                    ' The GL branch, code and sub-code for the bank side come from the payment's
                    ' AccountNo, with Form1's hyphen and branch options applied.
                    GetGLBankAccount(Form1.EXOSQLConnectionString, sAccountNo, Form1.IgnoreHyphens, Form1.UseSimPROGLBranch, iGLBranch, iGLCode, iGLSubCode)

                    ' Turns the payment method text into the numeric method that
                    ' CreateDebtorPayment takes.
                    iPayMethod = Validate_Payment_Type(Form1.EXOSQLConnectionString, sPaymentMethod)

                    ' The payment is created as the negated total, with the payment number in two
                    ' positions. The sequence number it returns is what each AllocateDrPayment
                    ' call below ties its allocation to.
                    iTransactionSeqno = CreateDebtorPayment(Form1.EXOSQLConnectionString, iDrAccNo, dtDateIssued, iPayMethod, "", sAccRecPaymentNo, AllocationAmount * -1, iGLBranch, 0, 1, sAccRecPaymentNo, iSOSeqno, iDepositStatus, iGLCode, iGLSubCode, CompanyNo)

                    'Allocate it

                    For Each drInvoice In C.Invoices
                        dAmountDue = StringToDouble(drInvoice.Amount)
                        sInvoiceNo = drInvoice.InvoiceNo
                        sJobNo = drInvoice.JobNo
                        iInvoiceSeqno = GetDrInvoiceSeqno(Form1.EXOSQLConnectionString, sInvoiceNo.TrimStart(StringsToTrim))

                        ' An invoice whose number finds no sequence (0 or less) gets no
                        ' allocation. Its amount still counts in the payment total above, so that
                        ' part of the payment stays unallocated.
                        If iInvoiceSeqno > 0 Then
                            iAllocNo = AllocateDrPayment(Form1.EXOSQLConnectionString, iTransactionSeqno, iInvoiceSeqno, (dAmountDue * -1), dtDateIssued)
                        End If
                    Next

                End If

                ' Flagging uses the full payment number. It also runs for skip-only payments,
                ' which are never posted.
                If bExport = True Or bSkip = True Then
                    Flag_DebtorPayment(sAccRecPaymentNo, CompanyNo)
                End If
            Else
                If bSkip = True Then
                    sSimPROID = sAccRecPaymentNo.Substring(2, Len(sAccRecPaymentNo) - 2)
                    Flag_DebtorPayment(sSimPROID, CompanyNo)
                Else
                    ' When DateIssued failed to convert, the date shows as the empty Date's short
                    ' form. The text box, counter and label on Form1 are set directly, so this
                    ' must run on the thread that owns those controls.
                    sExceptionMessage = "Client Payment No: " & sAccRecPaymentNo & " Client: " & sAccRecContactID & " " & sAccRecContactName & " Date: " & dtDateIssued.ToShortDateString & " Exception: " & sValidationMessage & vbNewLine

                    Form1.ExceptionLogTextBox.Text = Form1.ExceptionLogTextBox.Text & sExceptionMessage

                    Form1.ExceptionCounter += 1

                    Form1.ExceptionCountLabel.Text = Form1.ExceptionCounter.ToString
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Needs a successful Load_DrInvoices first. For each invoice it finds the debtor and period,
    ''' validates the invoice, and rejects it when its department amounts total zero. It then writes
    ''' one header with the summed ex-tax and tax amounts, plus one stock line per department that
    ''' carries that department's GL codes and tax rate. Credits have their header and line amounts
    ''' negated. Failures go to Form1's exception log; posted and skipped invoices are flagged.
    ''' </summary>
    Public Sub Post_DebtorInvoices(ByVal CompanyNo As Integer)

        For Each I In simPROCustomerInvoices.Result
            Dim sFirstName As String
            Dim sLastName As String
            Dim dtDateIssued As Date
            Dim sAccRecContactName As String
            Dim sMailAddress As String
            Dim sMailSuburb As String
            Dim sMailState As String
            Dim sMailPostcode As String
            Dim sMailCountry As String
            Dim sPhone1 As String
            Dim sPhone2 As String
            Dim sFax As String
            Dim sMobile As String
            Dim sEmail As String
            Dim sAccRecContactID As String
            Dim sJobNo As String
            Dim sAccRecInvoiceNo As String
            Dim sDescription As String
            Dim dtDueDate As Date
            Dim sPaymentTerms As String
            Dim sPaymentTermsType As String
            Dim sOrderNo As String
            Dim sSalesperson As String
            Dim iAccNo As Integer

            Dim sRecordType As String
            Dim sExceptionMessage As String
            Dim sSimPROCategory As String
            Dim sInvoiceType As String
            Dim sDepartmentAmountIncTax As String
            Dim sDepartmentAmountExTax As String
            Dim sDepartmentName As String
            Dim sTransactionDescription As String

            Dim dAmountExTax As Double
            Dim dTaxAmount As Double

            Dim sResult As String
            Dim bExport As Boolean
            Dim bSkip As Boolean
            Dim iPeriodSeqno As Integer
            Dim iHeaderSeqno As Integer
            Dim iTaxSeqno As Integer

            Dim sDepartmentName40 As String ' Truncated to 40 Chars - used for Debtor Invoice Stock Item Description
            Dim sDepartmentDescription As String
            Dim sDepartmentAccountNo As String
            Dim sTaxCode As String

            Dim iIncomeGLBranch As Integer
            Dim iIncomeGLCode As Integer
            Dim iIncomeGLSubCode As Integer

            Dim sCostCentreStockCode As String

            sResult = ""

            sFirstName = I.FirstName
            sLastName = I.LastName
            sAccRecContactName = I.AccRecContactName
            sMailAddress = I.MailAddress
            sMailSuburb = I.MailSuburb
            sMailState = I.MailState
            sMailPostcode = I.MailPostcode
            sMailCountry = I.MailCountry
            sPhone1 = I.Phone1
            sPhone2 = I.Phone2
            sFax = I.Fax
            sMobile = I.Mobile
            sEmail = I.Email
            sAccRecInvoiceNo = I.AccRecInvoiceNo
            sDescription = I.Description
            sInvoiceType = I.Type

            'Type: Credit Note, Invoice, Invoice-Completed, Invoice-Printed, Quote, Quote-Accepted, 
            'Quote-Completed, Quote-Printed, Recurring, Recurring-Ended, or Recurring-Printed.

            If sInvoiceType = "Invoice" Then
                sRecordType = RecordType_ClientInvoice
            Else
                sRecordType = RecordType_ClientCredit
            End If

            Try
                dtDateIssued = I.DateIssued
            Catch ex As Exception
                dtDateIssued = Nothing
            End Try

            dtDueDate = I.DateDue

            sPaymentTerms = I.PaymentTerm
            sPaymentTermsType = I.PaymentTermType

            sOrderNo = I.OrderNo

            sSalesperson = I.Salesperson
            sAccRecContactID = I.AccRecContactID
            sSimPROCategory = I.Category

            sJobNo = I.JobNo

            ' Export and skip are keyed by the invoice number under the chosen record type, so an
            ' invoice and a credit with the same number are looked up separately.
            bExport = GetExportValue(sRecordType, sAccRecInvoiceNo)
            bSkip = GetSkipValue(sRecordType, sAccRecInvoiceNo)

            ' The same "CLI" plus contact id code that Post_Clients writes. A result below 0 fails
            ' validation as a missing debtor.
            iAccNo = GetEXODrAccNo(Form1.EXOSQLConnectionString, "CLI" & sAccRecContactID)

            iPeriodSeqno = GetEXOPeriodSeqno(Form1.EXOSQLConnectionString, dtDateIssued, "D")

            If bExport = True And bSkip = False Then
                sResult = TransactionValidationDescription("D", iPeriodSeqno, iAccNo, sAccRecInvoiceNo)
            End If

            Dim dAmountOnInvoice As Double = 0

            ' The zero check runs only for records that passed validation. Amounts are read with
            ' StringToDouble, as in the posting loop. Lines of 100.00 and -100.00 total 0 and are
            ' rejected.
            If sResult = "" And bExport = True And bSkip = False Then

                'Check that the Invoice has a Non-Zero Value
                For Each D In I.Departments
                    sDepartmentAmountIncTax = D.AmountIncTax

                    dAmountOnInvoice += StringToDouble(sDepartmentAmountIncTax)

                Next

                If Math.Round(dAmountOnInvoice, 2) = 0 Then
                    sResult = "Transaction has a zero value."
                End If
            End If


            If sResult = "" Then
                If bExport = True And bSkip = False Then

                    ' The amounts are totalled again from zero for posting. The ex-tax and inc-tax
                    ' totals give the tax: department lines of 100/110 and 50/55 give 150 ex tax
                    ' and 15.00 tax, and a credit sends -150 and -15.00 to the header.
                    dAmountExTax = 0
                    dAmountOnInvoice = 0

                    For Each D In I.Departments
                        ' sDepartmentAmountExTax and sDepartmentAmountIncTax are Strings. Each
                        ' Double from StringToDouble is turned into text here and read back as a
                        ' Double by the additions, both times in the current culture.
                        sDepartmentAmountExTax = StringToDouble(D.AmountExTax)
                        sDepartmentAmountIncTax = StringToDouble(D.AmountIncTax)
                        dAmountExTax += sDepartmentAmountExTax
                        dAmountOnInvoice += sDepartmentAmountIncTax
                    Next

                    dTaxAmount = Math.Round(dAmountOnInvoice - dAmountExTax, 2)

                    If sRecordType = RecordType_ClientCredit Then
                        dAmountExTax = -1 * dAmountExTax
                        dTaxAmount = -1 * dTaxAmount
                    End If

                    ' The invoice number goes in two positions, with the fixed source text
                    ' "simPRO", the due date from the invoice, and Form1's branch. The returned
                    ' header sequence number ties each stock line below to this header.
                    iHeaderSeqno = CreateDebtorInvoiceHeader(Form1.EXOSQLConnectionString, iAccNo, dtDateIssued, sAccRecInvoiceNo, "", "simPRO", dAmountExTax, dTaxAmount, dtDueDate, sAccRecInvoiceNo, Form1.EXOBranchNo, CompanyNo)

                    For Each D In I.Departments

                        sDepartmentName = Trim(D.Name)
                        sDepartmentDescription = Trim(D.Section)
                        sTransactionDescription = Trim(D.Description)

                        sDepartmentAccountNo = D.AccountNo

                        sTaxCode = D.TaxCode

                        sDepartmentAmountExTax = StringToDouble(D.AmountExTax)
                        sDepartmentAmountIncTax = StringToDouble(D.AmountIncTax)

                        ' The tax rate for each line is chosen from that line's own ex and inc
                        ' amounts, before any credit negation, so credits are also matched from
                        ' positive values.
                        iTaxSeqno = GetDebtorTaxRateFromAmounts(Form1.EXOSQLConnectionString, sDepartmentAmountExTax, sDepartmentAmountIncTax, sResult)

                        ' The income GL codes come first from the department's account number. The
                        ' UseSimproDeptCodes branch below may replace them.
                        GetGLSalesAccount(Form1.EXOSQLConnectionString, sDepartmentAccountNo, Form1.IgnoreHyphens, Form1.UseSimPROGLBranch, iIncomeGLBranch, iIncomeGLCode, iIncomeGLSubCode)

                        ' Section, cut to 40 characters, is used as the line description when it
                        ' has text; when it is empty, the trimmed Name is used without cutting.
                        If sDepartmentDescription.Length > 0 Then
                            sDepartmentName40 = Left(sDepartmentDescription, 40)
                        Else
                            sDepartmentName40 = sDepartmentName
                        End If

                        If Form1.AddCompanyIDtoDept = True Then
                            sCostCentreStockCode = GetStockcodeFromDepartment(sDepartmentName, CompanyNo)

                        Else
                            sCostCentreStockCode = GetStockcodeFromDepartment(sDepartmentName, 0)

                        End If

                        ' With UseSimproDeptCodes, the sales GL codes come from the cost-centre
                        ' stock item, replacing those that GetGLSalesAccount gave from the account
                        ' number.
                        If Form1.UseSimproDeptCodes = True Then
                            GetStockItemSalesGLCodes(Form1.EXOSQLConnectionString, sCostCentreStockCode, iIncomeGLBranch, iIncomeGLCode, iIncomeGLSubCode)
                        End If

                        If sRecordType = RecordType_ClientCredit Then
                            sDepartmentAmountExTax = -1 * sDepartmentAmountExTax
                        End If

                        ' The stock code is cut to 23 characters here. The 19-character base from
                        ' GetStockcodeFromDepartment plus "_" keeps company numbers of up to three
                        ' digits whole. Quantity is 1 and the unit price is the line's ex-tax
                        ' amount, negated for credits.
                        CreateDebtorInvoiceStockLine(Form1.EXOSQLConnectionString, iAccNo, sAccRecInvoiceNo, iHeaderSeqno, Left(sCostCentreStockCode, 23), sDepartmentName40, 1, sDepartmentAmountExTax, 0, iTaxSeqno, dtDateIssued, iIncomeGLCode, iIncomeGLBranch, iIncomeGLSubCode)

                    Next
                End If

                ' The invoice is flagged after posting, and skip-only invoices are flagged without
                ' posting.
                If bExport = True Or bSkip = True Then
                    Flag_DebtorInvoice(sAccRecInvoiceNo, CompanyNo)

                End If
            Else
                If bSkip = True Then
                    Flag_DebtorInvoice(sAccRecInvoiceNo, CompanyNo)

                Else
                    ' The log line uses the invoice number and client; the counter and label on
                    ' Form1 are updated along with it.
                    sExceptionMessage = "Client Invoice No: " & sAccRecInvoiceNo & " Client: " & sAccRecContactID & " " & sAccRecContactName & " Date: " & dtDateIssued.ToShortDateString & " Exception: " & sResult & vbNewLine

                    Form1.ExceptionLogTextBox.Text = Form1.ExceptionLogTextBox.Text & sExceptionMessage

                    Form1.ExceptionCounter += 1

                    Form1.ExceptionCountLabel.Text = Form1.ExceptionCounter.ToString

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Needs a successful Load_CrInvoices first. For each receipt it takes a record type and card
    ''' prefix from Type, then checks the account, period, duplicates, each line's tax, the total
    ''' and any freight or restock fee. A receipt that passes gets one header, one GL line per
    ''' non-rounding department, and optional freight and restock stock lines. Rounding lines are
    ''' left out of the GL lines and carried in the header's rounding amount. Failures go to Form1's
    ''' exception log; posted or skipped receipts are flagged with their receipt id and Type.
    ''' </summary>
    Public Sub Post_SupplierInvoices(ByVal CompanyNo As Integer)

        For Each S In simPROSupplierInvoices.Result

            'Field Definitions

            Dim dtDateIssued As Date
            Dim sAccPayContactName As String
            Dim sMailAddress As String
            Dim sMailSuburb As String
            Dim sMailState As String
            Dim sMailPostcode As String
            Dim sMailCountry As String
            Dim sPhone1 As String
            Dim sPhone2 As String
            Dim sFax As String
            Dim sEmail As String
            Dim sNotes As String
            Dim sAccPayContactID As String
            Dim sAccPayInvoiceNo As String
            Dim sAccPayReceiptID As String
            Dim sPaymentTerms As String
            Dim sPaymentTermsType As String
            Dim sOrderNo As String

            Dim sRecordType As String
            Dim sCardType As String

            Dim sSimPROType As String
            Dim sSimPROCategory As String

            Dim dFreightAmountExTax As Double
            Dim dFreightAmountIncTax As Double
            Dim sRestockingAmountExTax As String
            Dim sRestockingAmountIncTax As String
            Dim sCurrency As String
            Dim dExchangeRate As Double
            Dim sAmountExTax As String
            Dim sAmountIncTax As String
            Dim sDescription As String
            Dim sAccountNo As String
            Dim sCostCentreName As String
            Dim sCostCentreStockCode As String
            Dim sTaxCode As String
            Dim sJobNo As String

            Dim sExceptionMessage As String

            Dim dAmountExTax As Double
            Dim dAmountIncTax As Double
            Dim dTaxAmount As Double
            ' The initializer resets the rounding total for every receipt, unlike the locals above
            ' that have no initializer.
            Dim dRoundingAmount As Double = 0
            Dim sResult As String
            Dim bExport As Boolean
            Dim bSkip As Boolean
            Dim iPeriodSeqno As Integer
            Dim iHeaderSeqno As Integer
            Dim iTaxSeqno As Integer

            Dim sPONumber As String = ""

            Dim iAccNo As Integer

            Dim iExpenseGLBranch As Integer
            Dim iExpenseGLCode As Integer
            Dim iExpenseGLSubCode As Integer
            Dim sFreightStockCode As String
            Dim sRestockStockCode As String
            Dim FreightValid As Boolean
            Dim RestockValid As Boolean

            sResult = ""

            sAccPayContactName = S.AccPayContactName
            sMailAddress = S.MailAddress
            sMailSuburb = S.MailSuburb
            sMailState = S.MailState
            sMailPostcode = S.MailPostcode
            sMailCountry = S.MailCountry
            sPhone1 = S.Phone1
            sPhone2 = S.Phone2
            sFax = S.Fax
            sEmail = S.Email
            sAccPayInvoiceNo = S.AccPayInvoiceNo

            Try
                dtDateIssued = S.DateIssued
            Catch ex As Exception
                dtDateIssued = Nothing
            End Try

            sPaymentTerms = S.PaymentTerm
            sPaymentTermsType = S.PaymentTermType
            sOrderNo = S.OrderNo
            sAccPayReceiptID = S.AccPayReceiptID
            sSimPROType = S.Type
            sAccPayContactID = S.AccPayContactID
            sSimPROCategory = S.Category
            ' Freight amounts are kept as Doubles. The restock amounts are Strings that hold
            ' StringToDouble's result, which the later CDbl calls read back.
            dFreightAmountExTax = StringToDouble(S.FreightAmountExTax)
            dFreightAmountIncTax = StringToDouble(S.FreightAmountIncTax)
            sRestockingAmountExTax = StringToDouble(S.RestockingFeeAmountExTax)
            sRestockingAmountIncTax = StringToDouble(S.RestockingFeeAmountIncTax)
            sNotes = S.Notes
            sCurrency = S.Currency
            dExchangeRate = S.ExchangeRate

            sCardType = ""

            ' Any Type outside the three cases gets RecordType_Unknown and an empty card prefix,
            ' so the account lookup below receives the bare contact id.
            Select Case sSimPROType
                Case "Supplier Invoice"
                    sRecordType = RecordType_SupplierInvoice
                    sCardType = "SUP"
                Case "Supplier Credit"
                    sRecordType = RecordType_SupplierCredit
                    sCardType = "SUP"
                Case "Contractor Invoice"
                    sRecordType = RecordType_ContractorInvoice
                    sCardType = "CON"
                Case Else
                    sRecordType = RecordType_Unknown
            End Select

            ' Export and skip are keyed by the receipt id, not the invoice number; the receipt id
            ' is also what the duplicate check looks up.
            bExport = GetExportValue(sRecordType, sAccPayReceiptID)
            bSkip = GetSkipValue(sRecordType, sAccPayReceiptID)

            iAccNo = GetEXOCrAccNo(Form1.EXOSQLConnectionString, sCardType & sAccPayContactID)

            ' Ledger "C" selects creditor periods for the issue date.
            iPeriodSeqno = GetEXOPeriodSeqno(Form1.EXOSQLConnectionString, dtDateIssued, "C")

            If bExport = True And bSkip = False Then
                sResult = TransactionValidationDescription("C", iPeriodSeqno, iAccNo, sAccPayReceiptID)
            End If

            dAmountIncTax = 0

            ' Each non-rounding line must yield a tax rate, and the first failure leaves its
            ' message in sResult and ends the loop. Lines described as ROUNDING, in any letter
            ' case, skip the tax check and add their inc-tax amount to dRoundingAmount. Every
            ' line, rounding included, counts toward dAmountIncTax.
            If sResult = "" And bExport = True And bSkip = False Then

                'Check the tax on each line and total the Invoice
                For Each D In S.Departments
                    sAmountExTax = StringToDouble(D.AmountExTax)
                    sAmountIncTax = StringToDouble(D.AmountIncTax)
                    dAmountIncTax += sAmountIncTax
                    sDescription = D.Description

                    If sDescription.ToUpper <> "ROUNDING" Then
                        iTaxSeqno = GetCreditorTaxRateFromAmounts(Form1.EXOSQLConnectionString, sAmountExTax, sAmountIncTax, sResult)
                        If Len(sResult) > 0 Then
                            Exit For
                        End If
                    Else
                        dRoundingAmount += sAmountIncTax
                    End If
                Next
            End If

            ' The zero check uses only the department lines' inc-tax total, before freight or
            ' restock are added, so a receipt with nothing but freight fails here.
            If sResult = "" And bExport = True And bSkip = False And Math.Round(dAmountIncTax, 2) = 0 Then
                sResult = "Transaction has a zero value."
            End If

            ' Freight and restock stock codes follow the same company-suffix rule as department
            ' codes; company 2 gives Freight_2 and RestockFee_2.
            If Form1.AddCompanyIDtoDept = True Then
                sFreightStockCode = "Freight_" & CompanyNo.ToString
            Else
                sFreightStockCode = "Freight"
            End If

            FreightValid = ValidateStockItem(Form1.EXOSQLConnectionString, sFreightStockCode)

            ' A missing freight stock item fails only receipts whose two freight amounts are both
            ' positive. Otherwise the freight is left out of both header and lines.
            If sResult = "" And bExport = True And bSkip = False And FreightValid = False And dFreightAmountExTax > 0 And dFreightAmountIncTax > 0 Then
                sResult = "Creditor Transaction has Freight. No Freight Stock Code was found: " & sFreightStockCode
            End If

            ' When the freight item exists, its amounts are tax-checked even when they are zero,
            ' and any tax error is replaced by a freight-specific message.
            If sResult = "" And bExport = True And bSkip = False And FreightValid = True Then
                iTaxSeqno = GetCreditorTaxRateFromAmounts(Form1.EXOSQLConnectionString, dFreightAmountExTax, dFreightAmountIncTax, sResult)
                If Len(sResult) > 0 Then
                    sResult = "Freight on Creditor Transaction has an Invalid Tax amount: GST Ex:$" & dFreightAmountExTax.ToString & " GST Inc:$" & dFreightAmountIncTax.ToString
                End If
            End If

            If Form1.AddCompanyIDtoDept = True Then
                sRestockStockCode = "RestockFee_" & CompanyNo.ToString
            Else
                sRestockStockCode = "RestockFee"
            End If

            RestockValid = ValidateStockItem(Form1.EXOSQLConnectionString, sRestockStockCode)

            ' The restock amounts were read with StringToDouble, so CDbl reads them back in the
            ' same culture, and an empty amount is 0.
            If sResult = "" And bExport = True And bSkip = False And RestockValid = False And CDbl(sRestockingAmountExTax) > 0 And CDbl(sRestockingAmountIncTax) > 0 Then
                sResult = "Creditor Transaction has Restock Fee. No Restock Fee Stock Code was found: " & sRestockStockCode
            End If

            ' When the restock item exists, its amounts get the same check as freight, with a
            ' restock-specific message on failure.
            If sResult = "" And bExport = True And bSkip = False And RestockValid = True Then
                iTaxSeqno = GetCreditorTaxRateFromAmounts(Form1.EXOSQLConnectionString, CDbl(sRestockingAmountExTax), CDbl(sRestockingAmountIncTax), sResult)
                If Len(sResult) > 0 Then
                    sResult = "Restock Fee on Creditor Transaction has an Invalid Tax amount: GST Ex:$" & sRestockingAmountExTax & " GST Inc:$" & sRestockingAmountIncTax
                End If
            End If

            If sResult = "" Then
                If bExport = True And bSkip = False Then

                    dAmountExTax = 0
                    dAmountIncTax = 0

                    For Each D In S.Departments
                        sAmountExTax = StringToDouble(D.AmountExTax)
                        sAmountIncTax = StringToDouble(D.AmountIncTax)
                        dAmountExTax += sAmountExTax
                        dAmountIncTax += sAmountIncTax
                    Next

                    ' Freight is added to the header totals, and the restock fee subtracted, only
                    ' when their stock items exist. The ex-tax amounts of ROUNDING lines stay in
                    ' dAmountExTax from the loop above.
                    If FreightValid = True Then
                        dAmountExTax += dFreightAmountExTax
                        dAmountIncTax += dFreightAmountIncTax
                    End If

                    If RestockValid = True Then
                        dAmountExTax -= CDbl(sRestockingAmountExTax)
                        dAmountIncTax -= CDbl(sRestockingAmountIncTax)
                    End If

                    dTaxAmount = Math.Round(dAmountIncTax - dAmountExTax - dRoundingAmount, 2)

                    ' An order number is shown as "PO " plus the number. With no order number the
                    ' empty initial value is passed.
                    If sOrderNo.Length > 0 Then
                        sPONumber = "PO " & sOrderNo
                    End If

                    ' For a Supplier Credit, the header figures are negated after the tax has been
                    ' worked out from positive amounts. Contractor Invoice and unknown types keep
                    ' their signs.
                    If sRecordType = RecordType_SupplierCredit Then
                        dAmountExTax = -1 * dAmountExTax
                        dTaxAmount = -1 * dTaxAmount
                        dRoundingAmount = -1 * dRoundingAmount
                    End If

                    ' The issue date is passed in both date positions, and the receipt id goes
                    ' alongside the invoice number. The returned header sequence number ties the
                    ' lines below to this header.
                    iHeaderSeqno = CreateCreditorInvoiceHeader(Form1.EXOSQLConnectionString, iAccNo, dtDateIssued, sAccPayInvoiceNo, sPONumber, "simPRO", dAmountExTax, dTaxAmount, dRoundingAmount, dtDateIssued, sAccPayReceiptID, Form1.EXOBranchNo, CompanyNo)

                    For Each D In S.Departments
                        sDescription = D.Description
                        sAccountNo = D.AccountNo
                        sCostCentreName = Trim(D.Name)

                        ' A TaxCode read that throws leaves an empty code and does not stop the
                        ' receipt.
                        Try
                            sTaxCode = D.TaxCode
                        Catch ex As Exception
                            sTaxCode = ""
                        End Try

                        sJobNo = D.JobNo
                        sAmountExTax = StringToDouble(D.AmountExTax)
                        sAmountIncTax = StringToDouble(D.AmountIncTax)

                        ' ROUNDING lines produce no GL line. Their value reaches the posting only
                        ' through the header's rounding amount.
                        If sDescription.ToUpper <> "ROUNDING" Then
                            GetGLExpenseAccount(Form1.EXOSQLConnectionString, sAccountNo, Form1.IgnoreHyphens, Form1.UseSimPROGLBranch, iExpenseGLBranch, iExpenseGLCode, iExpenseGLSubCode)

                            ' The tax rate is looked up again from the line's own amounts, before
                            ' a credit's negation.
                            iTaxSeqno = GetCreditorTaxRateFromAmounts(Form1.EXOSQLConnectionString, sAmountExTax, sAmountIncTax, sResult)

                            If Form1.AddCompanyIDtoDept = True Then
                                sCostCentreStockCode = GetStockcodeFromDepartment(sCostCentreName, CompanyNo)
                            Else
                                sCostCentreStockCode = GetStockcodeFromDepartment(sCostCentreName, 0)
                            End If

                            ' With UseSimproDeptCodes, GetGLExpenseAccount is first called with an
                            ' empty account, and GetStockItemExpenseGLCodes then sets the codes
                            ' from the cost-centre stock item, replacing those from the line's own
                            ' account.
                            If Form1.UseSimproDeptCodes = True Then
                                GetGLExpenseAccount(Form1.EXOSQLConnectionString, "", Form1.IgnoreHyphens, Form1.UseSimPROGLBranch, iExpenseGLBranch, iExpenseGLCode, iExpenseGLSubCode)
                                GetStockItemExpenseGLCodes(Form1.EXOSQLConnectionString, sCostCentreStockCode, iExpenseGLBranch, iExpenseGLCode, iExpenseGLSubCode)
                            End If

                            If sRecordType = RecordType_SupplierCredit Then
                                sAmountExTax = -1 * sAmountExTax
                            End If

                            ' The description is cut to 40 characters. The cost-centre stock code
                            ' goes with the GL line, with quantity 1 and the ex-tax amount as
                            ' price.
                            CreateCreditorInvoiceGLLine(Form1.EXOSQLConnectionString, iAccNo, sAccPayInvoiceNo, iHeaderSeqno, iExpenseGLBranch, iExpenseGLCode, iExpenseGLSubCode, Left(sDescription, 40), 1, sAmountExTax, iTaxSeqno, dtDateIssued, sCostCentreStockCode)
                        End If
                    Next

                    ' iExpenseGLBranch holds whatever the last non-rounding department line
                    ' left. If this invoice has no such line, it keeps the value from the previous
                    ' invoice in the loop, because VB does not reset loop-body locals that have no
                    ' initializer; on the first invoice it is 0.
                    If FreightValid = True And dFreightAmountExTax > 0 And dFreightAmountIncTax > 0 Then
                        ' The header added freight whenever the stock item exists, but this line
                        ' is written only when both freight amounts are positive. A credit's
                        ' freight line is negated to match its negated header.
                        iTaxSeqno = GetCreditorTaxRateFromAmounts(Form1.EXOSQLConnectionString, dFreightAmountExTax, dFreightAmountIncTax, sResult)

                        If sRecordType = RecordType_SupplierCredit Then
                            dFreightAmountExTax = -1 * dFreightAmountExTax
                        End If

                        CreateCreditorInvoiceStockLine(Form1.EXOSQLConnectionString, iAccNo, sAccPayInvoiceNo, iHeaderSeqno, sFreightStockCode, sFreightStockCode, 1, dFreightAmountExTax, iTaxSeqno, dtDateIssued, iExpenseGLBranch)
                    End If

                    ' The restock line needs both fee amounts positive, and its tax rate is found
                    ' from those positive amounts before the sign is set below.
                    If RestockValid = True And CDbl(sRestockingAmountExTax) > 0 And CDbl(sRestockingAmountIncTax) > 0 Then
                        iTaxSeqno = GetCreditorTaxRateFromAmounts(Form1.EXOSQLConnectionString, CDbl(sRestockingAmountExTax), CDbl(sRestockingAmountIncTax), sResult)

                        ' The header deducts the fee, so its line is negated, except on a
                        ' Supplier Credit, whose header is negated as a whole.
                        If sRecordType <> RecordType_SupplierCredit Then
                            sRestockingAmountExTax = -1 * CDbl(sRestockingAmountExTax)
                        End If

                        CreateCreditorInvoiceStockLine(Form1.EXOSQLConnectionString, iAccNo, sAccPayInvoiceNo, iHeaderSeqno, sRestockStockCode, sRestockStockCode, 1, CDbl(sRestockingAmountExTax), iTaxSeqno, dtDateIssued, iExpenseGLBranch)
                    End If

                End If

                If bExport = True Or bSkip = True Then
                    ' Flag_SupplierInvoice gets the receipt id together with the original Type
                    ' text.
                    Flag_SupplierInvoice(sAccPayReceiptID, sSimPROType, CompanyNo)
                End If
            Else
                If bSkip = True Then
                    Flag_SupplierInvoice(sAccPayReceiptID, sSimPROType, CompanyNo)
                Else
                    ' The log line begins with the record type value instead of a fixed label, and
                    ' shows the invoice number, although the checks were keyed by receipt id.
                    sExceptionMessage = sRecordType & " No: " & sAccPayInvoiceNo & " Supplier: " & sAccPayContactID & " " & sAccPayContactName & " Date: " & dtDateIssued.ToShortDateString & " Exception: " & sResult & vbNewLine

                    Form1.ExceptionLogTextBox.Text = Form1.ExceptionLogTextBox.Text & sExceptionMessage

                    Form1.ExceptionCounter += 1

                    Form1.ExceptionCountLabel.Text = Form1.ExceptionCounter.ToString
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs the database procedure that creates a department stock item and returns its
    ''' NewStockItem output, or 0 if anything fails, since errors are swallowed. Only the GL codes
    ''' from the sales and expense GL lookups are passed on.
    ''' </summary>
    Public Function AddNewDepartment(ByVal SQLConnectionString As String, ByVal DeptStockCode As String, ByVal simPRODepartment As String, ByVal IncomeAccount As String, ByVal ExpenseAccount As String, ByVal DepartmentID As Integer, ByVal DepartmentBatchNo As Integer) As Integer
        Dim iStockSeqno As Integer = 0
        Dim reader As OleDbDataReader

        Dim ExpenseGLCode As String
        Dim IncomeGLCode As String

        Dim GLBranch As Integer
        Dim GLCode As Integer
        Dim GLSubCode As Integer

        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        ' Both GL lookups write to the same GLBranch, GLCode and GLSubCode variables, so the
        ' income code has to be copied out before the expense lookup overwrites it. Only the codes
        ' go on to the procedure, not the branch or sub-code.
        GetGLSalesAccount(Form1.EXOSQLConnectionString, IncomeAccount, Form1.IgnoreHyphens, Form1.UseSimPROGLBranch, GLBranch, GLCode, GLSubCode)
        IncomeGLCode = GLCode
        GetGLExpenseAccount(Form1.EXOSQLConnectionString, ExpenseAccount, Form1.IgnoreHyphens, Form1.UseSimPROGLBranch, GLBranch, GLCode, GLSubCode)
        ExpenseGLCode = GLCode

        Try
            con.Open()

            CMD = ""
            CMD = CMD & "Declare @NewStockItem as Varchar(50) " & vbNewLine
            ' The batch number, the two GL codes and the department id are put into the command
            ' text. The stock code and department name go as the two ? parameters. OleDb binds ?
            ' markers by position, so the two AddWithValue calls must stay in this order; the @
            ' names play no part.
            CMD = CMD & "exec ACS_CREATE_STOCK_ITEM_DEPTARTMENT ?,?," & DepartmentBatchNo.ToString & ",'" & IncomeGLCode & "','" & ExpenseGLCode & "','" & DepartmentID.ToString & "', @NewStockItem output " & vbNewLine
            CMD = CMD & "select @NewStockItem as NewStockItem"

            Dim command As New OleDbCommand(CMD, con)
            ' If(..., "") sends an empty string for a Nothing name, because a parameter whose
            ' value is Nothing is sent with no value at all.
            command.Parameters.AddWithValue("@DeptStockCode", If(DeptStockCode, ""))
            command.Parameters.AddWithValue("@Department", If(simPRODepartment, ""))

            reader = command.ExecuteReader()

            ' The output is read as the last row's NewStockItem. The varchar converts to Integer,
            ' and a value that does not convert throws, which is caught and leaves 0.
            While reader.Read()
                iStockSeqno = reader("NewStockItem")
            End While

            reader.Close()

        Catch ex As Exception

        End Try

        ' Close sits outside the Try, so the connection is closed on both paths; closing a
        ' connection that never opened does not throw.
        con.Close()

        Return iStockSeqno

    End Function

    ''' <summary>
    ''' Reads Version_No from X_SYREDEX_CONTROL and keeps the last row's value. It returns 0 when
    ''' the table has no rows or any step fails, including a value that does not convert to Integer.
    ''' </summary>
    Public Function GetsyreDexVersion(ByVal SQLConnectionString As String) As Integer
        Dim reader As OleDbDataReader

        Dim syreDexVersion As Integer
        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        Try
            con.Open()

            CMD = "Select Version_No from X_SYREDEX_CONTROL"
            Dim command As New OleDbCommand(CMD, con)
            reader = command.ExecuteReader()

            While reader.Read()
                syreDexVersion = reader("Version_No")
            End While

            reader.Close()
        Catch ex As Exception
            syreDexVersion = 0
        End Try
        con.Close()

        Return syreDexVersion

    End Function

    ''' <summary>
    ''' Takes LAST_DEPT_NO from one row of X_SYREDEX_CONTROL. No row, a failed query and a value
    ''' that does not convert to Integer all give 0, which Process_Departments turns into batch 1.
    ''' </summary>
    Public Function GetLastDepartmentNo(ByVal SQLConnectionString As String) As Integer
        Dim reader As OleDbDataReader

        Dim LAST_DEPT_NO As Integer

        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        Try
            con.Open()

            CMD = "Select top 1 LAST_DEPT_NO from X_SYREDEX_CONTROL"
            Dim command As New OleDbCommand(CMD, con)
            reader = command.ExecuteReader()

            While reader.Read()
                LAST_DEPT_NO = reader("LAST_DEPT_NO")
            End While

            reader.Close()
        Catch ex As Exception
            LAST_DEPT_NO = 0

        End Try
        con.Close()

        Return LAST_DEPT_NO
    End Function

    ''' <summary>
    ''' Sets LAST_DEPT_NO on every row of X_SYREDEX_CONTROL, since the UPDATE has no WHERE, then
    ''' reads one row back in the same batch. It returns the value read back, the argument unchanged
    ''' when no row comes back, or 0 when any step fails.
    ''' </summary>
    Public Function SetLastDepartmentNo(ByVal SQLConnectionString As String, ByVal LAST_DEPT_NO As Integer) As Integer
        Dim reader As OleDbDataReader

        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        Try
            con.Open()

            CMD = ""
            CMD = CMD & "UPDATE X_SYREDEX_CONTROL set LAST_DEPT_NO = " & LAST_DEPT_NO.ToString & vbNewLine
            CMD = CMD & "select top 1 LAST_DEPT_NO from  X_SYREDEX_CONTROL"

            Dim command As New OleDbCommand(CMD, con)

            reader = command.ExecuteReader()

            While reader.Read()
                LAST_DEPT_NO = reader("LAST_DEPT_NO")
            End While

            reader.Close()
        Catch ex As Exception
            LAST_DEPT_NO = 0

        End Try

        con.Close()

        Return LAST_DEPT_NO

    End Function

    ''' <summary>
    ''' Builds one line per STOCK_ITEMS row in the batch: stock code, " - ", description, then a
    ''' line break, for example "Electrical_2 - Electrical_2" and a newline. No rows give an empty
    ''' string, and any error throws away the partial list and returns an empty one.
    ''' </summary>
    Public Function GetDepartmentList(ByVal SQLConnectionString As String, ByVal DEPT_BATCH_NO As Integer) As String
        Dim Dept As String = ""
        Dim reader As OleDbDataReader

        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        Try
            con.Open()
            CMD = "select Stockcode + ' - ' + Description as DEPT_LIST from STOCK_ITEMS where X_DEPT_BATCH_NO = " & DEPT_BATCH_NO.ToString

            Dim command As New OleDbCommand(CMD, con)

            reader = command.ExecuteReader()

            While reader.Read()
                Dept = Dept + reader("DEPT_LIST") + vbNewLine
            End While

            reader.Close()
        Catch ex As Exception
            Dept = ""

        End Try
        con.Close()

        Return Dept

    End Function

    ''' <summary>
    ''' Splits the address text into lines, then places suburb and state, joined by two spaces and
    ''' followed by two spaces and the postcode when AddPostcode is True, on the line after the last
    ''' address line. For example, "12 Main St" and "Unit 4" with count 4 give those two lines, then
    ''' "Springfield  NSW", then Nothing for the last three outputs. An empty address still splits
    ''' into one empty line, so the suburb goes in the second output.
    ''' </summary>
    Public Sub Convert_simPRO_Address_to_EXO(ByVal simPROAddress As String, ByVal simPROSuburb As String, ByVal simPROState As String, ByVal simPROPostCode As String, ByRef EXOAddress1 As String, ByRef EXOAddress2 As String, ByRef EXOAddress3 As String, ByRef EXOAddress4 As String, ByRef EXOAddress5 As String, ByRef EXOAddress6 As String, ByVal AddressLineCount As Integer, ByVal AddPostcode As Boolean)

        ' vbNewLine is CR LF, so an address separated by bare LF characters stays one line.
        Dim Address() As String = Split(simPROAddress, vbNewLine)
        Dim NumLines As Integer = Address.Length

        ' The suburb line never goes past the last allowed line. With AddressLineCount 4, an
        ' address of four or more lines has its fourth line replaced by the suburb line, while its
        ' fifth and sixth lines still reach the fifth and sixth outputs.
        If NumLines >= AddressLineCount Then
            NumLines = AddressLineCount - 1
        End If

        ' Resizing to 6 pads short addresses with Nothing entries, which come out as Nothing
        ' outputs, and drops any lines past the sixth.
        Array.Resize(Address, 6)

        If AddPostcode = True Then
            Address(NumLines) = simPROSuburb & "  " & simPROState & "  " & simPROPostCode
        Else
            Address(NumLines) = simPROSuburb & "  " & simPROState
        End If

        EXOAddress1 = Address(0)
        EXOAddress2 = Address(1)
        EXOAddress3 = Address(2)
        EXOAddress4 = Address(3)
        EXOAddress5 = Address(4)
        EXOAddress6 = Address(5)

    End Sub

    ''' <summary>
    ''' True only when the account number is 0 or more, the period status is exactly "N", and either
    ''' the period age is 0 or Form1.CurrentPeriodOnly is False. A status other than "Y" or "N"
    ''' passes TransactionValidationDescription but fails here.
    ''' </summary>
    Public Function TransactionValidForExport(ByVal ledger As Char, ByVal PeriodSeqno As Integer, ByVal AccNo As Integer) As Boolean

        Dim iAge As Integer = GetEXOPeriodAge(Form1.EXOSQLConnectionString, PeriodSeqno, ledger)

        Dim cStatus As Char = GetEXOPeriodStatus(Form1.EXOSQLConnectionString, PeriodSeqno, ledger)

        Return (AccNo >= 0 And cStatus = "N" And (iAge = 0 Or Form1.CurrentPeriodOnly = False))

    End Function

    ''' <summary>
    ''' Runs every check in order and overwrites sResult at each failure, so the message of the last
    ''' failing check is returned. For example, a missing account in a locked period reports the
    ''' lock. The empty string means valid. Ledger "D" or "C" chooses the account message and the
    ''' duplicate lookup; any other ledger skips both.
    ''' </summary>
    Public Function TransactionValidationDescription(ByVal Ledger As Char, ByVal PeriodSeqno As Integer, ByVal AccNo As Integer, ByVal simPRO_ID As String) As String

        Dim sResult As String = ""

        If AccNo < 0 And Ledger = "D" Then
            sResult = "Debtor not found in EXO."
        End If

        If AccNo < 0 And Ledger = "C" Then
            sResult = "Creditor not found in EXO."
        End If

        ' -1 and -99 are the period values this method reports as future and invalid dates. Period
        ' status and age are still looked up for them below, and a later failure replaces these
        ' messages.
        If PeriodSeqno = -1 Then
            sResult = "Transaction is future dated relative to EXO."
        End If

        If PeriodSeqno = -99 Then
            sResult = "Transaction date is not a valid date."
        End If

        Dim cStatus As Char = GetEXOPeriodStatus(Form1.EXOSQLConnectionString, PeriodSeqno, Ledger)

        If cStatus = "Y" Then
            sResult = "Transaction period is locked in EXO."
        End If

        Dim iAge As Integer = GetEXOPeriodAge(Form1.EXOSQLConnectionString, PeriodSeqno, Ledger)

        ' With CurrentPeriodOnly set, any period whose age is not 0 is rejected, earlier ones
        ' included.
        If iAge <> 0 And Form1.CurrentPeriodOnly = True Then
            sResult = "Transaction period is not current, and 'Current Period Only' is required."
        End If

        Dim DrSeqno As Integer = 0

        ' A transaction sequence number above 0 found for the id means the record was posted
        ' before; the message carries that sequence number.
        If Ledger = "D" Then
            DrSeqno = GetDrTransactionSeqno(Form1.EXOSQLConnectionString, simPRO_ID)
            If DrSeqno > 0 Then
                sResult = "Debtor Transaction is already present in MYOB EXO with SeqNo: " & DrSeqno.ToString
            End If

        End If

        Dim CrSeqno As Integer = 0

        If Ledger = "C" Then
            CrSeqno = GetCrTransactionSeqno(Form1.EXOSQLConnectionString, simPRO_ID)
            If CrSeqno > 0 Then
                sResult = "Creditor Transaction is already present in MYOB EXO with SeqNo: " & CrSeqno.ToString
            End If
        End If


        Return sResult

    End Function

    ''' <summary>
    ''' Sends one EXO debtor to simPRO as a new customer. It then stores the returned id as "CLI" +
    ''' id in X_SIMPRO_ID and ALPHACODE, the same code Post_Clients and the debtor lookups use.
    ''' Notes are always sent empty. A failed read or a refused insert returns an empty string and
    ''' links nothing.
    ''' </summary>
    Public Function UploadEXODebtor(ByVal SQLConnectionString As String, ByVal CompanyNo As Integer, ByVal DrAccNo As Integer) As String
        Dim sClientName As String = ""

        Dim reader As OleDbDataReader
        Dim JSONString As String
        Dim sNotes As String = ""

        Dim sMailAddress As String = ""
        Dim sMailSuburb As String = ""
        Dim sMailState As String = ""
        Dim sMailPostcode As String = ""
        Dim sHomeAddress As String = ""
        Dim sHomeSuburb As String = ""
        Dim sHomeState As String = ""
        Dim sPhone1 As String = ""
        Dim sFax As String = ""
        Dim sEmail As String = ""
        Dim sWebsite As String = ""
        Dim sSimPROID As String = ""
        Dim sTaxNumber As String = ""

        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        CMD = "Select top 1 * from DR_ACCS where AccNo=" & DrAccNo.ToString

        Try
            con.Open()

            Dim command As New OleDbCommand(CMD, con)

            reader = command.ExecuteReader()

            ' When no row matches, the loop never runs and every field stays empty, but the insert
            ' below is still sent.
            While reader.Read()
                sClientName = IIf(IsDBNull(reader("NAME")), "", reader("NAME"))
                sMailAddress = IIf(IsDBNull(reader("ADDRESS1")), "", reader("ADDRESS1"))
                sMailSuburb = IIf(IsDBNull(reader("ADDRESS2")), "", reader("ADDRESS2"))
                sMailState = IIf(IsDBNull(reader("ADDRESS3")), "", reader("ADDRESS3"))
                sMailPostcode = IIf(IsDBNull(reader("POST_CODE")), "", reader("POST_CODE"))
                sHomeAddress = IIf(IsDBNull(reader("DELADDR1")), "", reader("DELADDR1"))
                sHomeSuburb = IIf(IsDBNull(reader("DELADDR2")), "", reader("DELADDR2"))
                sHomeState = IIf(IsDBNull(reader("DELADDR3")), "", reader("DELADDR3"))
                sPhone1 = IIf(IsDBNull(reader("PHONE")), "", reader("PHONE"))
                sFax = IIf(IsDBNull(reader("Fax")), "", reader("Fax"))
                sEmail = IIf(IsDBNull(reader("EMAIL")), "", reader("EMAIL"))
                sWebsite = IIf(IsDBNull(reader("WEBSITE")), "", reader("WEBSITE"))

                sSimPROID = IIf(IsDBNull(reader("X_SIMPRO_ID")), "", reader("X_SIMPRO_ID"))

                sTaxNumber = IIf(IsDBNull(reader("TAXREG")), "", reader("TAXREG"))

            End While

            reader.Close()

        Catch ex As Exception
            con.Close()
            Return ""
        End Try

        con.Close()

        ' Each value is escaped with JSONText and placed between literal quotes. Notes are sent
        ' empty and Export is always "1".
        Dim JSONCMD As String = """CompanyName"":""" & JSONText(sClientName) & """,""MailAddress"":""" & JSONText(sMailAddress) & """,""MailSuburb"":""" & JSONText(sMailSuburb) & """,""MailState"":""" & JSONText(sMailState) & """,""MailPostcode"":""" & JSONText(sMailPostcode) & """,""HomeAddress"":""" & JSONText(sHomeAddress) & """,""HomeSuburb"":""" & JSONText(sHomeSuburb) & """,""HomeState"":""" & JSONText(sHomeState) & """,""Phone1"":""" & JSONText(sPhone1) & """,""Fax"":""" & JSONText(sFax) & """,""Email"":""" & JSONText(sEmail) & """,""Notes"":""" & JSONText(sNotes) & """,""TaxNumber"":""" & JSONText(sTaxNumber) & """,""Export"":""1"""

        ' Request shape: method CustomerInsert with params [CompanyNo, {fields}], the same
        ' envelope with id 0 that the Load_ methods use.
        JSONString = "{""id"":0,""method"":""CustomerInsert"",""params"":[" & CompanyNo.ToString & ",{" & JSONCMD & "}]}"

        Dim JSON_Response As String = ""
        Dim bRet As Boolean = simPRO_JSON_Query(JSONString, JSON_Response)
        Dim JSSerialise As JavaScriptSerializer = Nothing
        Dim PostResults As Class_simPRO_Insert_Result = Nothing

        ' A failed query leaves PostResults Nothing, and the function returns an empty string
        ' without touching DR_ACCS. Otherwise the reply's Result becomes the id, so 812 is stored
        ' as CLI812.
        If bRet = True Then
            JSSerialise = New JavaScriptSerializer()
            PostResults = JSSerialise.Deserialize(Of Class_simPRO_Insert_Result)(JSON_Response)
        End If

        'GET THE CLIENT ID
        If PostResults Is Nothing Then Return ""
        sSimPROID = PostResults.Result

        Return SetDebtorSimPROID(SQLConnectionString, DrAccNo, "CLI" & sSimPROID)

    End Function

    ''' <summary>
    ''' Text to stand between the quotes of a JSON string, with quotes, backslashes and line breaks
    ''' escaped.
    ''' </summary>
    Private Function JSONText(ByVal Text As String) As String
        ' Serializing a string gives it in JSON form with surrounding quotes; dropping the first
        ' and last character leaves only the escaped text. He said "hi" becomes He said \"hi\".
        ' Callers here pass strings that start empty and are filled from database fields.
        Dim Quoted As String = New JavaScriptSerializer().Serialize(Text)
        Return Quoted.Substring(1, Quoted.Length - 2)
    End Function

    ''' <summary>
    ''' Writes the code to both X_SIMPRO_ID and ALPHACODE of one DR_ACCS row, then reads X_SIMPRO_ID
    ''' back and returns it. An account with no row gives an empty result, and so does any failure.
    ''' </summary>
    Public Function SetDebtorSimPROID(ByVal SQLConnectionString As String, ByVal DrAccNo As Integer, ByVal DebtorSimPROID As String) As String

        Dim sResult As String = ""
        Dim reader As OleDbDataReader
        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        Try
            con.Open()

            CMD = ""
            ' Both ? markers get the same value, in the order X_SIMPRO_ID then ALPHACODE. The
            ' account number is put into the text.
            CMD = CMD & "UPDATE DR_ACCS set X_SIMPRO_ID = ?, ALPHACODE = ? where AccNo=" & DrAccNo.ToString & vbNewLine
            CMD = CMD & "select top 1 X_SIMPRO_ID from  DR_ACCS where AccNo=" & DrAccNo.ToString & vbNewLine

            Dim command As New OleDbCommand(CMD, con)
            command.Parameters.AddWithValue("@X_SIMPRO_ID", If(DebtorSimPROID, ""))
            command.Parameters.AddWithValue("@ALPHACODE", If(DebtorSimPROID, ""))
            reader = command.ExecuteReader()

            While reader.Read()
                ' The last row's value is kept. A null X_SIMPRO_ID fails the conversion to String,
                ' which is caught and gives an empty result.
                sResult = reader("X_SIMPRO_ID")
            End While

            reader.Close()
        Catch ex As Exception
            sResult = ""
        End Try

        con.Close()

        Return sResult

    End Function

    ''' <summary>
    ''' The supplier counterpart of UploadEXODebtor. It reads one CR_ACCS row, also sends bank
    ''' account name, BSB and account number, uses method SupplierInsert, and stores "SUP" plus the
    ''' returned id. A missing row still sends an empty supplier, and a failed read or query returns
    ''' an empty string.
    ''' </summary>
    Public Function UploadEXOSupplier(ByVal SQLConnectionString As String, ByVal CompanyNo As Integer, ByVal CrAccNo As Integer) As String
        Dim sSupplierName As String = ""

        Dim reader As OleDbDataReader
        Dim JSONString As String
        Dim sNotes As String = ""

        Dim sMailAddress As String = ""
        Dim sMailSuburb As String = ""
        Dim sMailState As String = ""
        Dim sMailPostcode As String = ""
        Dim sHomeAddress As String = ""
        Dim sHomeSuburb As String = ""
        Dim sHomeState As String = ""
        Dim sPhone1 As String = ""
        Dim sFax As String = ""
        Dim sEmail As String = ""
        Dim sWebsite As String = ""
        Dim sSimPROID As String = ""
        Dim sTaxNumber = ""
        Dim sAccountName = ""
        Dim sBSB = ""
        Dim sAccNo = ""
        Dim sAccount = ""

        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        CMD = "Select top 1 * from CR_ACCS where AccNo=" & CrAccNo.ToString

        Try
            con.Open()

            Dim command As New OleDbCommand(CMD, con)

            reader = command.ExecuteReader()

            While reader.Read()
                sSupplierName = IIf(IsDBNull(reader("NAME")), "", reader("NAME"))
                sMailAddress = IIf(IsDBNull(reader("ADDRESS1")), "", reader("ADDRESS1"))
                sMailSuburb = IIf(IsDBNull(reader("ADDRESS2")), "", reader("ADDRESS2"))
                sMailState = IIf(IsDBNull(reader("ADDRESS3")), "", reader("ADDRESS3"))
                sMailPostcode = IIf(IsDBNull(reader("POST_CODE")), "", reader("POST_CODE"))
                sHomeAddress = IIf(IsDBNull(reader("DELADDR1")), "", reader("DELADDR1"))
                sHomeSuburb = IIf(IsDBNull(reader("DELADDR2")), "", reader("DELADDR2"))
                sHomeState = IIf(IsDBNull(reader("DELADDR3")), "", reader("DELADDR3"))
                sPhone1 = IIf(IsDBNull(reader("PHONE")), "", reader("PHONE"))
                sFax = IIf(IsDBNull(reader("Fax")), "", reader("Fax"))
                sEmail = IIf(IsDBNull(reader("EMAIL")), "", reader("EMAIL"))
                sWebsite = IIf(IsDBNull(reader("WEBSITE")), "", reader("WEBSITE"))

                sSimPROID = IIf(IsDBNull(reader("X_SIMPRO_ID")), "", reader("X_SIMPRO_ID"))

                sTaxNumber = IIf(IsDBNull(reader("TAXREG")), "", reader("TAXREG"))

                ' The bank columns go to AccountName, AccountNo and BSB in the request, in that
                ' mapping: BANK_ACC_NAME, BANK_ACCOUNT and BSBNO.
                sAccountName = IIf(IsDBNull(reader("BANK_ACC_NAME")), "", reader("BANK_ACC_NAME"))
                sAccNo = IIf(IsDBNull(reader("BANK_ACCOUNT")), "", reader("BANK_ACCOUNT"))
                sBSB = IIf(IsDBNull(reader("BSBNO")), "", reader("BSBNO"))


            End While

            reader.Close()

        Catch ex As Exception
            con.Close()
            Return ""
        End Try

        con.Close()

        Dim JSONCMD As String = """SupplierName"":""" & JSONText(sSupplierName) & """,""MailAddress"":""" & JSONText(sMailAddress) & """,""MailSuburb"":""" & JSONText(sMailSuburb) & """,""MailState"":""" & JSONText(sMailState) & """,""MailPostcode"":""" & JSONText(sMailPostcode) & """,""HomeAddress"":""" & JSONText(sHomeAddress) & """,""HomeSuburb"":""" & JSONText(sHomeSuburb) & """,""HomeState"":""" & JSONText(sHomeState) & """,""Phone1"":""" & JSONText(sPhone1) & """,""Fax"":""" & JSONText(sFax) & """,""Email"":""" & JSONText(sEmail) & """,""Notes"":""" & JSONText(sNotes) & """,""TaxNumber"":""" & JSONText(sTaxNumber) & """,""AccountName"":""" & JSONText(sAccountName) & """,""BSB"":""" & JSONText(sBSB) & """,""AccountNo"":""" & JSONText(sAccNo) & """,""Export"":""1"""

        JSONString = "{""id"":0,""method"":""SupplierInsert"",""params"":[" & CompanyNo.ToString & ",{" & JSONCMD & "}]}"

        Dim JSON_Response As String = ""
        Dim bRet As Boolean = simPRO_JSON_Query(JSONString, JSON_Response)
        Dim JSSerialise As JavaScriptSerializer = Nothing
        Dim PostResults As Class_simPRO_Insert_Result = Nothing

        If bRet = True Then
            JSSerialise = New JavaScriptSerializer()
            PostResults = JSSerialise.Deserialize(Of Class_simPRO_Insert_Result)(JSON_Response)
        End If

        'GET THE SUPPLIER ID
        If PostResults Is Nothing Then Return ""
        sSimPROID = PostResults.Result

        ' The prefix is always SUP, so a creditor uploaded here gets a supplier code, never a CON
        ' code.
        Return SetCreditorSimPROID(SQLConnectionString, CrAccNo, "SUP" & sSimPROID)

    End Function
    ''' <summary>
    ''' Same as SetDebtorSimPROID, but for CR_ACCS: writes the code to X_SIMPRO_ID and ALPHACODE,
    ''' reads X_SIMPRO_ID back, and returns an empty string when there is no row or any step fails.
    ''' </summary>
    Public Function SetCreditorSimPROID(ByVal SQLConnectionString As String, ByVal CrAccNo As Integer, ByVal CreditorSimPROID As String) As String

        Dim sResult As String = ""
        Dim reader As OleDbDataReader
        Dim CMD As String
        Dim con As New OleDb.OleDbConnection(SQLConnectionString)

        Try
            con.Open()

            CMD = ""
            CMD = CMD & "UPDATE CR_ACCS set X_SIMPRO_ID = ?, ALPHACODE = ? where AccNo=" & CrAccNo.ToString & vbNewLine
            CMD = CMD & "select top 1 X_SIMPRO_ID from  CR_ACCS where AccNo=" & CrAccNo.ToString & vbNewLine

            Dim command As New OleDbCommand(CMD, con)
            command.Parameters.AddWithValue("@X_SIMPRO_ID", If(CreditorSimPROID, ""))
            command.Parameters.AddWithValue("@ALPHACODE", If(CreditorSimPROID, ""))
            reader = command.ExecuteReader()

            While reader.Read()
                sResult = reader("X_SIMPRO_ID")
            End While

            reader.Close()
        Catch ex As Exception
            sResult = ""
        End Try

        con.Close()

        Return sResult

    End Function

End Module
