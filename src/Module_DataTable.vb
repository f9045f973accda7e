Option Explicit On

''' <summary>
''' Holds an in-memory table of records fetched for review, one row per record, with Export and Skip
''' flags. The LoadToReviewList routines fill the table through AddRecord, and the form reads the
''' rows back by view position or by record type and ID.
''' </summary>
Module Module_DataTable

#Region "Declaration of simPRO Table and Table Fields"

    'Declaration for simPRO data table
    Private simPRODataTable As DataTable 'holds import data to be uploaded
    ''' <summary>
    ''' GetRecordType, GetsimPRO_ID and SetRecordsforExport all go through this view, not the table.
    ''' If the view's RowFilter or Sort is set, that changes which rows those calls reach and what
    ''' position each row has.
    ''' </summary>
    Public simPRODataView As DataView 'used for determining if any record has been marked as Export

    ''' <summary>
    ''' Must run before AddRecord, Clear_simPRO_Table or any lookup, because they all use
    ''' simPRODataTable. Running it again creates a new table and view, which drops every row and
    ''' leaves any caller holding the old view with stale data.
    ''' </summary>
    Public Sub Create_simPRO_DataTable()
        simPRODataTable = New DataTable("simPRODataTable")
        'Declaration of columns in simPRO data table
        Dim column As DataColumn

        column = New DataColumn("RecordType")
        column.DataType = System.Type.GetType("System.String")
        simPRODataTable.Columns.Add(column)

        column = New DataColumn("simPRO_ID")
        column.DataType = System.Type.GetType("System.String")
        simPRODataTable.Columns.Add(column)

        column = New DataColumn("RecordDescription")
        column.DataType = System.Type.GetType("System.String")
        simPRODataTable.Columns.Add(column)

        column = New DataColumn("Export")
        column.DataType = System.Type.GetType("System.Boolean")
        simPRODataTable.Columns.Add(column)

        column = New DataColumn("Skip")
        column.DataType = System.Type.GetType("System.Boolean")
        simPRODataTable.Columns.Add(column)

        simPRODataView = New DataView(simPRODataTable)
    End Sub

    ''' <summary>
    ''' These strings are stored in the RecordType column and matched by the Select filters. The
    ''' Supplier, Supplier Credit and Contractor Invoice values are also compared directly with the
    ''' Type text of incoming records.
    ''' </summary>
    Public Const RecordType_Client As String = "Client"
    Public Const RecordType_Supplier As String = "Supplier"
    Public Const RecordType_Contractor As String = "Contractor"
    Public Const RecordType_ClientInvoice As String = "Client Invoice"
    Public Const RecordType_ClientCredit As String = "Client Credit"
    Public Const RecordType_ClientPayment As String = "Client Payment"
    Public Const RecordType_SupplierInvoice As String = "Supplier Invoice"
    Public Const RecordType_SupplierCredit As String = "Supplier Credit"
    Public Const RecordType_ContractorInvoice As String = "Contractor Invoice"
    Public Const RecordType_Unknown As String = "Unknown"

#End Region

#Region "simPRO Table Manipulation"

    ''' <summary>
    ''' No duplicate check is made, so the same RecordType and ID pair can appear several times.
    ''' Client payments rely on this, adding one row per paid invoice under the same payment number.
    ''' </summary>
    Public Sub AddRecord(RecordType As String, simPRO_ID As String, RecordDescription As String,
                         Export As Boolean, Skip As Boolean)
        'PURPOSE: adds and initialises data row to simPRO table
        'INPUTS: All fields required in simPRO Data table
        'OUTPUTS: One row in simPRO data table

        Dim simPRORow As DataRow

        simPRORow = simPRODataTable.NewRow
        simPRORow("RecordType") = RecordType
        simPRORow("simPRO_ID") = simPRO_ID
        simPRORow("RecordDescription") = RecordDescription
        simPRORow("Export") = Export
        simPRORow("Skip") = Skip

        simPRODataTable.Rows.Add(simPRORow)
    End Sub

    Public Sub Clear_simPRO_Table()
        simPRODataTable.Clear()
    End Sub

    ''' <summary>
    ''' Sets Export on every row visible through the view. EndEdit commits each row's change as soon
    ''' as it is made.
    ''' </summary>
    Public Sub SetRecordsforExport(ExportValue As Boolean)
        Dim drv As DataRowView
        For Each drv In simPRODataView
            drv("Export") = ExportValue
            drv.EndEdit()
        Next
    End Sub

    Public Function GetExportValue(RecordType As String, simPRO_ID As String) As Boolean
        Dim rows() As DataRow
        ' For example, RecordType "Client Invoice" and ID "123" give the filter RecordType =
        ' 'Client Invoice' and simPRO_ID ='123'. For supplier records, the stored ID is the
        ' receipt ID, not the invoice number.
        Dim strSearch As String = "RecordType = '" & RecordType & "' and simPRO_ID ='" & simPRO_ID & "'"
        rows = simPRODataTable.Select(strSearch)
        ' Only the first match is read. Callers must pass a pair that was added, because with no
        ' match rows is empty and rows(0) throws IndexOutOfRangeException.
        GetExportValue = rows(0)("Export")
    End Function

    Public Function GetSkipValue(RecordType As String, simPRO_ID As String) As Boolean
        Dim rows() As DataRow
        Dim strSearch As String = "RecordType = '" & RecordType & "' and simPRO_ID ='" & simPRO_ID & "'"
        rows = simPRODataTable.Select(strSearch)
        ' Same lookup and the same precondition as GetExportValue, but it returns the Skip flag of
        ' the first matching row.
        GetSkipValue = rows(0)("Skip")
    End Function

    Public Function GetRecordType(RowIndex As Integer) As String
        ' RowIndex is a zero-based position in simPRODataView, so it follows the view's current
        ' filter and sort.
        GetRecordType = simPRODataView(RowIndex)("RecordType")
    End Function

    Public Function GetsimPRO_ID(RowIndex As Integer) As String
        GetsimPRO_ID = simPRODataView(RowIndex)("simPRO_ID")
    End Function

    ''' <summary>
    ''' Form1 here is the form's default instance. The label is rewritten from the shared counter on
    ''' each call, so it shows the running total across every load routine.
    ''' </summary>
    Private Sub LogLoadException(RecordType As String, simPRO_ID As String, ex As Exception)
        'PURPOSE: a record, or a whole type, that could not be read for review goes to the Exception Log
        Form1.ExceptionLogTextBox.Text = Form1.ExceptionLogTextBox.Text & RecordType & " " & simPRO_ID & " could not be loaded for review. Exception: " & ex.Message & vbNewLine
        Form1.ExceptionCounter += 1
        Form1.ExceptionCountLabel.Text = Form1.ExceptionCounter.ToString
    End Sub


#End Region

#Region "Populate simPRO Memory Table for Review"

    ''' <summary>
    ''' Adds one Client row per entry in SimproExo.simPROCustomers.Result. The description is
    ''' AccRecContactName and the key is AccRecContactID, and each row starts with Export True and
    ''' Skip False.
    ''' </summary>
    Public Sub LoadToReviewList_Clients()

        'PURPOSE: Add all records to simPRODataTable for review and selection prior to update
        ' simPRODataTable fields:
        'RecordType, simPRO_ID, RecordDescription, Export, Skip
        Dim RecordDescription As String
        Dim RecordType As String = RecordType_Client
        Dim Export As Boolean = True
        Dim simPRO_ID As String
        Dim LastName As String
        Dim FirstName As String
        Dim Skip As Boolean = False

        ' A single Try wraps the whole loop, so one failing customer stops the remaining ones.
        ' Rows already added stay, and the failure is logged with an empty ID.
        Try
            For Each simproClient In SimproExo.simPROCustomers.Result
                FirstName = simproClient.FirstName
                LastName = simproClient.LastName
                RecordDescription = simproClient.AccRecContactName
                simPRO_ID = simproClient.AccRecContactID

                AddRecord(RecordType, simPRO_ID, RecordDescription, Export, Skip)

            Next
        Catch ex As Exception
            LogLoadException(RecordType, "", ex)
        End Try

    End Sub

    Public Sub LoadToReviewList_Suppliers()

        'PURPOSE: Add all records to simPRODataTable for review and selection prior to update
        ' simPRODataTable fields:
        'RecordType, simPRO_ID, RecordDescription, Export, Skip
        Dim RecordDescription As String
        Dim RecordType As String
        Dim Export As Boolean = True
        Dim simPRO_ID As String
        Dim Skip As Boolean = False
        Dim SupType As String

        Try
            For Each simproSupplier In SimproExo.simPROSuppliers.Result
                RecordDescription = simproSupplier.AccPayContactName
                simPRO_ID = simproSupplier.AccPayContactID
                SupType = simproSupplier.Type
                ' Only an exact "Supplier" Type gives a Supplier row. Any other value, including
                ' an empty one, is recorded as Contractor.
                If SupType = RecordType_Supplier Then
                    RecordType = RecordType_Supplier
                Else
                    RecordType = RecordType_Contractor
                End If

                AddRecord(RecordType, simPRO_ID, RecordDescription, Export, Skip)
            Next

        Catch ex As Exception
            ' A failure is logged under the Supplier type even when the rows being loaded were
            ' contractors.
            LogLoadException(RecordType_Supplier, "", ex)
        End Try

    End Sub

    Public Sub LoadToReviewList_ClientInvoices()

        'PURPOSE: Add all records to simPRODataTable for review and selection prior to update
        ' simPRODataTable fields:
        'RecordType, simPRO_ID, RecordDescription, Export, Skip

        Dim RecordDescription As String
        Dim RecordType As String
        Dim Export As Boolean = True
        Dim simPRO_ID As String
        Dim DateIssued As Date
        Dim ClientName As String
        Dim ClientID As String
        Dim Type As String
        Dim Skip As Boolean = False

        Dim DeptAmountIncTax As Double
        Dim TotalAmountIncTax As Double

        ' There are two levels of Try. The inner one skips a single bad invoice, and this outer
        ' one catches a failure to obtain or enumerate the collection itself.
        Try
            For Each simproClientInvoice In SimproExo.simPROCustomerInvoices.Result
                Try


                    ClientName = simproClientInvoice.AccRecContactName
                    ClientID = simproClientInvoice.AccRecContactID

                    simPRO_ID = simproClientInvoice.AccRecInvoiceNo
                    Type = simproClientInvoice.Type
                    ' If DateIssued cannot be converted, Nothing gives Date's minimum value, so
                    ' the description shows that date instead of failing.
                    Try
                        DateIssued = simproClientInvoice.DateIssued
                    Catch ex As Exception
                        'date not formatted
                        DateIssued = Nothing
                    End Try

                    ' The total is reset for each invoice because it is declared outside the loop.
                    ' Without the reset, totals would carry over. For example, departments
                    ' "100.00" and "50.50" give 150.5, and "C" formats it as currency in the
                    ' current culture.
                    TotalAmountIncTax = 0
                    For Each simproInvoiceDepartment In simproClientInvoice.Departments
                        DeptAmountIncTax = Simpro.StringToDouble(simproInvoiceDepartment.AmountIncTax)
                        TotalAmountIncTax = TotalAmountIncTax + DeptAmountIncTax
                    Next

                    RecordDescription = "Client Inv# " & simPRO_ID & " - " & ClientName & " - CLI" & ClientID &
                        " - " & DateIssued.ToShortDateString & ": " & TotalAmountIncTax.ToString("C")

                    ' Only a Type of exactly "Invoice" is a Client Invoice. Every other Type is
                    ' recorded as Client Credit.
                    If Type = "Invoice" Then
                        RecordType = RecordType_ClientInvoice
                    Else
                        RecordType = RecordType_ClientCredit
                    End If

                    AddRecord(RecordType, simPRO_ID, RecordDescription, Export, Skip)
                Catch ex As Exception
                    ' A record that can't be read is logged, and the rest still load.
                    LogLoadException(RecordType_ClientInvoice, simPRO_ID, ex)
                End Try
            Next
        Catch ex As Exception
            ' Reached only when the invoice collection itself fails, so the log entry has no
            ' invoice number.
            LogLoadException(RecordType_ClientInvoice, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each paid invoice inside a payment adds its own row, and all of them use the payment number
    ''' as simPRO_ID. For example, payment 77 covering invoices 10 and 11 gives two rows keyed "77",
    ''' and GetExportValue for 77 reads only the first.
    ''' </summary>
    Public Sub LoadToReviewList_ClientPayments()

        'PURPOSE: Add all records to simPRODataTable for review and selection prior to update
        ' simPRODataTable fields:
        'RecordType, simPRO_ID, RecordDescription, Export, Skip

        Dim RecordDescription As String
        Dim RecordType As String = RecordType_ClientPayment
        Dim Export As Boolean = True
        Dim simPRO_ID As String
        Dim DateIssued As Date
        Dim ClientName As String
        Dim ClientID As String
        Dim Skip As Boolean = False

        Dim simPROInvoiceNofromPayment As String
        Dim PayAmountIncTax As Double

        Try
            For Each simproCustomerPayment In SimproExo.simPROCustomerPayments.Result
                Try
                    ClientName = simproCustomerPayment.AccRecContactName
                    ClientID = simproCustomerPayment.AccRecContactID

                    simPRO_ID = simproCustomerPayment.AccRecPaymentNo
                    Try
                        DateIssued = simproCustomerPayment.DateIssued
                    Catch ex As Exception
                        'date not formatted
                        DateIssued = Nothing
                    End Try

                    ' A payment with no invoices adds no row at all.
                    For Each simproCustomerPaymentInvoice In simproCustomerPayment.Invoices
                        PayAmountIncTax = Simpro.StringToDouble(simproCustomerPaymentInvoice.Amount)
                        simPROInvoiceNofromPayment = simproCustomerPaymentInvoice.InvoiceNo


                        ' The amount shown is the part of the payment applied to this invoice, not
                        ' the payment total.
                        RecordDescription = "Client Pay# " & simPRO_ID & " -  Inv# " & simPROInvoiceNofromPayment & " - " &
                                            ClientName & " - CLI" & ClientID & " - " & DateIssued.ToShortDateString &
                                            ": " & PayAmountIncTax.ToString("C")

                        AddRecord(RecordType, simPRO_ID, RecordDescription, Export, Skip)

                    Next
                Catch ex As Exception
                    ' A record that can't be read is logged, and the rest still load.
                    LogLoadException(RecordType, simPRO_ID, ex)
                End Try
            Next
        Catch ex As Exception
            LogLoadException(RecordType, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rows here are keyed by ReceiptID, not AccPayInvoiceNo. The invoice number appears only in
    ''' the description, so lookups for these rows must use the receipt ID.
    ''' </summary>
    Public Sub LoadToReviewList_SupplierInvoices()

        'PURPOSE: Add all records to simPRODataTable for review and selection prior to update
        ' simPRODataTable fields:
        'RecordType, simPRO_ID, RecordDescription, Export, Skip

        Dim RecordDescription As String
        Dim RecordType As String
        Dim RecType As String
        Dim Export As Boolean = True
        Dim simPRO_ID As String
        Dim DateIssued As Date
        Dim SupplierName As String
        Dim SupplierID As String
        Dim Skip As Boolean = False
        Dim JobNo As String
        Dim OrderNumber As String
        Dim ReceiptID As String
        Dim FreightCost As Double

        Dim DeptAmountIncTax As Double
        Dim TotalAmountIncTax As Double
        Dim DescriptionPrefix As String

        Try
            For Each simproSupplierInvoice In SimproExo.simPROSupplierInvoices.Result
                Try
                    SupplierName = simproSupplierInvoice.AccPayContactName
                    SupplierID = simproSupplierInvoice.AccPayContactID

                    simPRO_ID = simproSupplierInvoice.AccPayInvoiceNo
                    JobNo = simproSupplierInvoice.OrderNo
                    OrderNumber = simproSupplierInvoice.OrderID
                    ReceiptID = simproSupplierInvoice.AccPayReceiptID

                    ' Freight is converted once per invoice and added after the departments. For
                    ' example, departments of 200 and 50 plus freight of 15 give a total of 265.
                    FreightCost = Simpro.StringToDouble(simproSupplierInvoice.FreightAmountIncTax)

                    RecType = simproSupplierInvoice.Type
                    Try
                        DateIssued = simproSupplierInvoice.DateIssued
                    Catch ex As Exception
                        'date not formatted
                        DateIssued = Nothing
                    End Try

                    TotalAmountIncTax = 0

                    For Each simproSupplierInvoiceDepartment In simproSupplierInvoice.Departments
                        DeptAmountIncTax = Simpro.StringToDouble(simproSupplierInvoiceDepartment.AmountIncTax)

                        TotalAmountIncTax = TotalAmountIncTax + DeptAmountIncTax

                    Next
                    TotalAmountIncTax = TotalAmountIncTax + FreightCost

                    ' Type is matched against the RecordType constants. Any other value becomes
                    ' Unknown with an empty prefix, so its description starts straight with the
                    ' invoice number.
                    Select Case RecType
                        Case RecordType_SupplierInvoice
                            RecordType = RecordType_SupplierInvoice
                            DescriptionPrefix = "Supp Inv# "
                        Case RecordType_SupplierCredit
                            RecordType = RecordType_SupplierCredit
                            DescriptionPrefix = "Supp CrNote# "
                        Case RecordType_ContractorInvoice
                            RecordType = RecordType_ContractorInvoice
                            DescriptionPrefix = "Contr Inv# "
                        Case Else
                            RecordType = RecordType_Unknown
                            DescriptionPrefix = ""
                    End Select

                    RecordDescription = DescriptionPrefix & simPRO_ID & " - " & SupplierName & " - ID:" & SupplierID & " - Ord No:" &
                                         JobNo & " - " & DateIssued.ToShortDateString & ": " & TotalAmountIncTax.ToString("C")

                    ' ReceiptID, not simPRO_ID, is passed as the row key.
                    AddRecord(RecordType, ReceiptID, RecordDescription, Export, Skip)
                Catch ex As Exception
                    ' A record that can't be read is logged, and the rest still load.
                    LogLoadException(RecordType_SupplierInvoice, simPRO_ID, ex)
                End Try
            Next

        Catch ex As Exception
            ' Reached only when the supplier invoice collection itself fails, so the log entry
            ' carries no invoice number.
            LogLoadException(RecordType_SupplierInvoice, "", ex)
        End Try

    End Sub

#End Region


End Module
