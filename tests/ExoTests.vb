Imports syreDex

''' <summary>
''' Covers startup and connection checks on the versions of the EXO database and of the syreDex
''' additions, and how those versions turn posting on and off.
''' </summary>
Public Class ExoSetupTests
    <Fact>
    Public Sub BelowTheMinimumVersionStartupOffersTheAdditionsAndInstallsThem()
        ' The additions are left out here, so the startup finds version 0, which is below the
        ' minimum of 2023, and offers to install them.
        FreshStandIns(WithAdditions:=False)
        Dim Form As syreDex.Form1 = Nothing
        ' AnsweringMessageBoxes answers every box with OK while the action runs and returns the
        ' texts it saw. Answering OK accepts the install, and Form is set inside the lambda.
        Dim Messages = AnsweringMessageBoxes("OK", Sub() Form = StartProgram())
        Assert.Equal({"This will install syreDex Database Additions into the EXO database EXO" & vbCrLf & vbCrLf &
                      "The current syreDex Database Additions version is 0." & vbCrLf & "The minimum syreDex Database Additions version is 2023."}, Messages)
        ' After the install, the label and the control table both report 2023.
        Assert.Equal("2023", Form.simPROIfDBVerLabel.Text)
        Assert.Equal(2023, EXOValue("select Version_No from X_SYREDEX_CONTROL"))

        ' Update Interface DB Version again: the script runs once more and does no harm.
        Messages = AnsweringMessageBoxes("OK", Sub() Handle(Form, "UpdateInterfaceDBVerButton_Click"))
        ' A second run still shows exactly one message and leaves a single control row, so running
        ' the install script again does not add rows. count(*) comes back as a Long, hence 1L.
        Assert.Single(Messages)
        Assert.Equal(1L, EXOValue("select count(*) from X_SYREDEX_CONTROL"))
        Assert.Equal(2023, GetsyreDexVersion(Form.EXOSQLConnectionString))
    End Sub

    <Fact>
    Public Sub SQLTestConnectionShowsTheVersionsAndAWrongPasswordGivesTheCross()
        FreshStandIns()
        Dim Form = StartProgram()
        Handle(Form, "LoadsimPROCompaniesSetupButton_Click")
        ' The label is cleared first, so the next assertion proves the test button refills it.
        Form.EXODBVerLabel.Text = ""
        Form.SQLPasswordTextBox.Text = "exo"
        Handle(Form, "SQLTestConnectionButton_Click")
        ' 8100 is the EXO database version and 2023 the additions version, read over the
        ' connection made with this password.
        Assert.Equal({"8100", "2023"}, {Form.EXODBVerLabel.Text, Form.simPROIfDBVerLabel.Text})
        Assert.True(Form.UpdateInterfaceDBVerButton.Enabled)

        Form.SQLPasswordTextBox.Text = "wrong"
        Handle(Form, "SQLTestConnectionButton_Click")
        ' A failed login puts the dash placeholder in both version labels and disables the update
        ' button, so nothing can be installed without a working connection.
        Assert.Equal({"- - - -", "- - - -"}, {Form.EXODBVerLabel.Text, Form.simPROIfDBVerLabel.Text})
        Assert.False(Form.UpdateInterfaceDBVerButton.Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingACompanyLoadsItsEXOConnection()
        FreshStandIns()
        Dim Form = StartProgram()
        ' Index 1 selects company 2 on branch 1. The database label joins the server, the database
        ' name, the branch and the simPRO company ID.
        Form.CompanyComboBox.SelectedIndex = 1
        Assert.Equal(2, Form.SelectedCompanyNo)
        Assert.Equal(1, Form.EXOBranchNo)
        Assert.Equal("Stand-in Plumbing Pty Ltd", Form.MYOBEXOCompanyNameLabel.Text)
        Assert.Equal("EXO database:" & EXOServer & "\EXO br:1.  simPRO Company ID:2", Form.DatabaseLabel.Text)
        Assert.True(Form.PostToEXOButton.Enabled)

        ' Below the minimum interface or EXO version, posting is off until the additions are in.
        EXOValue("update X_SYREDEX_CONTROL set Version_No = 2000")
        ' Company 0 now reads additions version 2000, below 2023, so an install is offered. Cancel
        ' declines it, and posting stays disabled.
        AnsweringMessageBoxes("Cancel", Sub() Form.CompanyComboBox.SelectedIndex = 0)
        Assert.False(Form.PostToEXOButton.Enabled)
        ' Going back with OK installs the additions again, which lifts the version to the minimum
        ' and enables posting.
        AnsweringMessageBoxes("OK", Sub() Form.CompanyComboBox.SelectedIndex = 1)
        Assert.True(Form.PostToEXOButton.Enabled)
        EXOValue("update GENERAL_INFO set SOFTWARE_VERSION = 7000")
        ' An EXO version of 7000 against the 7400 minimum gives exactly one message, because
        ' Single() fails on any other count, and posting goes off.
        Assert.StartsWith("Minimum EXO Database version is 7400.", AnsweringMessageBoxes("OK", Sub() Form.CompanyComboBox.SelectedIndex = 0).Single())
        Assert.False(Form.PostToEXOButton.Enabled)
    End Sub
End Class

''' <summary>
''' Covers the Load button, which turns simPRO cost centres into EXO stock items grouped under a
''' department batch number.
''' </summary>
Public Class ExoLoadTests
    <Fact>
    Public Sub LoadCreatesNewCostCentresAsStockItemsInOneBatch()
        FreshStandIns()
        Dim Form = StartProgram()
        Handle(Form, "LoadButton_Click")
        ' Three new cost centres become three stock items, all recorded under batch 1 in
        ' LAST_DEPT_NO.
        Assert.Equal("3", Form.DeptCountLabel.Text)
        Assert.Equal(1, EXOValue("select LAST_DEPT_NO from X_SYREDEX_CONTROL"))
        ' Each line of the department list reads stock code, " - ", then the cost centre name, and
        ' each line ends with vbNewLine.
        Assert.Equal("Electrical - Electrical" & vbNewLine & "PlumbingInstall - Plumbing/Install" & vbNewLine & "PlumbingMaintenance - Plumbing - Maintenance" & vbNewLine,
                     GetDepartmentList(Form.EXOSQLConnectionString, 1))
        ' Sales items take GL code 4100 and purchases take 5100.
        Assert.Equal(4100, EXOValue("select SALES_GL_CODE from STOCK_ITEMS where STOCKCODE = 'PlumbingMaintenance'"))
        Assert.Equal(5100, EXOValue("select PURCH_GL_CODE from STOCK_ITEMS where STOCKCODE = 'Electrical'"))

        Handle(Form, "LoadButton_Click")
        ' A second load finds nothing new, so the count is 0 and the batch number stays at 1. An
        ' empty load does not open a new batch.
        Assert.Equal("0", Form.DeptCountLabel.Text)
        Assert.Equal(1, EXOValue("select LAST_DEPT_NO from X_SYREDEX_CONTROL"))

        ' With the company ID on departments, each company gets stock items of its own.
        Form.AddCompanyIDtoDeptCheckBox.Checked = True
        ' The setup is saved before loading. The load that follows produces suffixed codes in a
        ' new batch 2, while the batch 1 items remain.
        Handle(Form, "SaveSetupButton_Click")
        Handle(Form, "LoadButton_Click")
        Assert.Equal("3", Form.DeptCountLabel.Text)
        ' The company ID is added as "_1" to both the stock code and the description, so each
        ' company gets its own items.
        Assert.Equal("Plumbing - Maintenance_1", EXOValue("select DESCRIPTION from STOCK_ITEMS where STOCKCODE = 'PlumbingMaintenance_1' and X_DEPT_BATCH_NO = 2"))
    End Sub
End Class

''' <summary>
''' Covers posting simPRO contacts, invoices, credits and payments into EXO, plus the exception log
''' that records refused transactions.
''' </summary>
Public Class ExoPostTests
    ''' <summary>
    ''' What Post to EXO does once the registration check has passed.
    ''' </summary>
    Private Sub PostToEXO(ByVal Form As syreDex.Form1)
        ' Accounts are posted before the transactions that reference them. Debtor payments come
        ' after debtor invoices, so an allocation can find its invoice.
        Post_Clients(Form.SelectedCompanyNo, True)
        Post_Suppliers(Form.SelectedCompanyNo, True)
        Post_DebtorInvoices(Form.SelectedCompanyNo)
        Post_DebtorPayments(Form.SelectedCompanyNo)
        Post_SupplierInvoices(Form.SelectedCompanyNo)
        Handle(Form, "LoadButton_Click")
    End Sub

    <Fact>
    Public Sub PostWritesEachRecordIntoEXOFlagsItAndLogsTheRefused()
        FreshStandIns()
        Dim Form = StartProgram()
        Handle(Form, "LoadButton_Click")
        ' Marking client 104 as Skip before posting means no debtor is created for it, as the
        ' count assertion below shows.
        simPRODataView.Cast(Of Data.DataRowView)().First(Function(R) R("simPRO_ID") = "104")("Skip") = True
        PostToEXO(Form)

        ' Debtors and creditors, merged by their simPRO codes; the skipped client is only flagged.
        Assert.Equal("Level 2|15 Bay St|Pyrmont  NSW|2009|Level 2|15 Bay St|Pyrmont  NSW  2009|Owners corporation",
                     EXOValue("select concat_ws('|', ADDRESS1, ADDRESS2, ADDRESS3, POST_CODE, DELADDR1, DELADDR2, DELADDR3, NOTES) from DR_ACCS where X_SIMPRO_ID = 'CLI101'"))
        Assert.Equal(0L, EXOValue("select count(*) from DR_ACCS where X_SIMPRO_ID = 'CLI104'"))
        ' Contractors are posted as creditors, with their bank BSB and account number.
        Assert.Equal("Spark Electrical Contracting|062000|12345678", EXOValue("select concat_ws('|', NAME, BSBNO, BANK_ACCOUNT) from CR_ACCS where X_SIMPRO_ID = 'CON202'"))
        Assert.Equal(1L, EXOValue("select count(*) from CR_ACCS where X_SIMPRO_ID = 'SUP201'"))

        ' Client invoices and credits: a header and a stock line per cost centre, credits negative.
        Assert.Equal("300|30|330|330", EXOValue("select concat_ws('|', SUBTOTAL, TAXTOTAL, AMOUNT, ALLOCATEDBAL) from DR_TRANS where X_SIMPRO_ID = '5001'"))
        ' There is one line per cost centre in SEQNO order. The sales GL code, branch and subcode
        ' come from each cost centre: 4100 on branch 1 sub 10, and 4000 on branch 0 sub 0.
        Assert.Equal("PlumbingMaintenance|Blocked drain|200|1|1|4100|10,PlumbingInstall|Plumbing/Install|100|1|0|4000|0",
                     EXOValue("select group_concat(concat_ws('|', STOCKCODE, DESCRIPTION, UNITPRICE, TAXRATE_NO, BRANCHNO, GLCODE, GLSUBCODE) order by SEQNO) from DR_INVLINES where INVNO = '5001'"))
        ' For the credit, the header and its line are both negative: -50 plus -5 GST gives -55.
        Assert.Equal("-50|-5|-55", EXOValue("select concat_ws('|', SUBTOTAL, TAXTOTAL, AMOUNT) from DR_TRANS where X_SIMPRO_ID = '5002'"))
        Assert.Equal(-50.0, EXOValue("select UNITPRICE from DR_INVLINES where INVNO = '5002'"))

        ' Payments and their allocations; an invoice not in EXO is left unallocated.
        Assert.Equal("4|2|-1100|-1000|1100", EXOValue("select concat_ws('|', TRANSTYPE, PAYTYPE, AMOUNT, ALLOCATEDBAL, GLCODE) from DR_TRANS where X_SIMPRO_ID = '7002'"))
        Assert.Equal(1000.0, EXOValue("select ALLOCATEDBAL from DR_TRANS where X_SIMPRO_ID = '5008'"))

        ' Supplier invoices, credits and contractor invoices: GL lines, freight, restocking fee, rounding.
        Assert.Equal("PO 3001|110|11|0.02|121.02", EXOValue("select concat_ws('|', REF1, SUBTOTAL, TAXTOTAL, MANUAL_ROUNDING, AMOUNT) from CR_TRANS where X_SIMPRO_ID = '8001'"))
        ' Freight gets its own line with stock code Freight, linked to the same cost centre and GL
        ' code as the goods line.
        Assert.Equal("PlumbingMaintenance|Copper pipe|100|3|5000,Freight|Freight|10|3|5000",
                     EXOValue("select group_concat(concat_ws('|', LINKED_STOCKCODE, STOCKCODE, DESCRIPTION, UNITPRICE, TAXRATE_NO, GLCODE) order by SEQNO) from CR_INVLINES where INVNO = 'CP-1001'"))
        Assert.Equal("-35|-3.5|-38.5", EXOValue("select concat_ws('|', SUBTOTAL, TAXTOTAL, AMOUNT) from CR_TRANS where X_SIMPRO_ID = '8002'"))
        ' The supplier credit holds -40 for the goods and +5 for the restocking fee.
        Assert.Equal("-40,5", EXOValue("select group_concat(UNITPRICE order by SEQNO) from CR_INVLINES where INVNO = 'CP-CR7'"))
        Assert.Equal("200,-5", EXOValue("select group_concat(UNITPRICE order by SEQNO) from CR_INVLINES where INVNO = 'CP-1003'"))
        ' The contractor invoice line is on branch 1, GL 5100, sub 20. A subtotal of 495 plus 10%
        ' GST gives 544.5.
        Assert.Equal("1|5100|20|495|544.5", EXOValue("select concat_ws('|', L.BRANCHNO, L.GLCODE, L.GLSUBCODE, T.SUBTOTAL, T.AMOUNT) from CR_TRANS T join CR_INVLINES L on L.HDR_SEQNO = T.SEQNO where T.X_SIMPRO_ID = '8003' order by L.SEQNO"))
        Assert.Equal("500,-5", EXOValue("select group_concat(UNITPRICE order by SEQNO) from CR_INVLINES where INVNO = 'SPK-55'"))

        ' The refused, with the reason each is refused; they stay to be exported, the rest are flagged.
        Assert.Equal(5, Form.ExceptionCounter)
        Assert.Equal("5", Form.ExceptionCountLabel.Text)
        Dim Log As String = Form.ExceptionLogTextBox.Text
        Assert.Contains("Client Invoice No: 5003 Client: 102 Greenfield Dental Date: 12/05/2026 Exception: Transaction has a zero value.", Log)
        Assert.Contains("Client Invoice No: 5004 Client: 999 Walk-in Customer Date: 12/05/2026 Exception: Debtor not found in EXO.", Log)
        Assert.Contains("No: 5005 Client: 102 Greenfield Dental Date: 01/15/2099 Exception: Transaction is future dated relative to EXO.", Log)
        Assert.Contains("No: 5006 Client: 102 Greenfield Dental Date: 05/10/2010 Exception: Transaction period is locked in EXO.", Log)
        Assert.Contains("Supplier Invoice No: CP-1002 Supplier: 201 Coastal Pipe Supplies Date: 12/06/2026 Exception: Creditor Transaction has an Invalid Tax Rate.", Log)
        ' ReviewRows lists entries by type and simPRO ID. The supplier invoice shows up here as
        ' 8004, while the log shows it by its number, CP-1002.
        Assert.Equal({"Client Invoice|5003", "Client Invoice|5004", "Client Invoice|5005", "Client Invoice|5006", "Supplier Invoice|8004"}, ReviewRows())

        ' A clicked count jumps to the log.
        Handle(Form, "ExceptionCountLabel_Click")
        ' Clicking the exception count switches the tab control to the log page.
        Assert.Same(Form.TabPageExceptionLog, Form.TabControl1.SelectedTab)
    End Sub

    <Fact>
    Public Sub PostingInADecimalCommaCultureWritesTheSameAmounts()
        FreshStandIns()
        Dim Form = StartProgram()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the comma is the decimal separator. The expected EXO values still use a
        ' point, so amounts must be written independently of the thread culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Handle(Form, "LoadButton_Click")
            PostToEXO(Form)
            ' Company index 1 is loaded and posted as well, which brings in invoice 6001 and
            ' payment 7101 for the checks below.
            Form.CompanyComboBox.SelectedIndex = 1
            Handle(Form, "LoadButton_Click")
            PostToEXO(Form)
        Finally
            ' The culture is restored in Finally, so a failed post cannot leave de-DE in place for
            ' later tests.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        Assert.Equal("300.5|30.05|330.55|330.55", EXOValue("select concat_ws('|', SUBTOTAL, TAXTOTAL, AMOUNT, ALLOCATEDBAL) from DR_TRANS where X_SIMPRO_ID = '6001'"))
        ' Payment 7101 allocates the full 330.55 of invoice 6001, so the two amounts mirror each
        ' other.
        Assert.Equal("-330.55|-330.55", EXOValue("select concat_ws('|', AMOUNT, ALLOCATEDBAL) from DR_TRANS where X_SIMPRO_ID = '7101'"))
        Assert.Equal("4|2|-1100|-1000|1100", EXOValue("select concat_ws('|', TRANSTYPE, PAYTYPE, AMOUNT, ALLOCATEDBAL, GLCODE) from DR_TRANS where X_SIMPRO_ID = '7002'"))
        Assert.Equal("PO 3001|110|11|0.02|121.02", EXOValue("select concat_ws('|', REF1, SUBTOTAL, TAXTOTAL, MANUAL_ROUNDING, AMOUNT) from CR_TRANS where X_SIMPRO_ID = '8001'"))
    End Sub

    <Fact>
    Public Sub LoadAllMergesEveryContactWithoutFlaggingThenLoads()
        FreshStandIns()
        Dim Form = StartProgram()
        ' The initialisation button only switches to its tab. The next assertion checks which page
        ' is selected.
        Handle(Form, "InitialisationTabButton_Click")
        Assert.Same(Form.TabPageDataInitialisation, Form.TabControl1.SelectedTab)
        ' Exactly one confirmation is shown, and answering OK starts the merge.
        Dim Messages = AnsweringMessageBoxes("OK", Sub() Handle(Form, "LoadAllButton_Click"))
        Assert.StartsWith("This will load or merge all simPRO Clients, Suppliers and Contractors", Messages.Single())
        ' Client 104 is merged here too, because Load All does not apply a Skip from the data
        ' view.
        Assert.Equal("CLI101,CLI102,CLI103,CLI104", EXOValue("select group_concat(X_SIMPRO_ID order by X_SIMPRO_ID) from DR_ACCS"))
        Assert.Equal("CON202,SUP201,SUP203", EXOValue("select group_concat(X_SIMPRO_ID order by X_SIMPRO_ID) from CR_ACCS"))
        Assert.Equal({"3", "2"}, {Form.ClientCountLabel.Text, Form.SupplierCountLabel.Text})
        ' Because no contact is flagged as exported, all 20 rows remain in the review list.
        Assert.Equal(20, ReviewRows().Count)
    End Sub
End Class

''' <summary>
''' Covers sending EXO debtors and creditors that have no simPRO ID up to simPRO, and writing the
''' new IDs back into EXO.
''' </summary>
Public Class ExoUploadTests
    <Fact>
    Public Sub UploadsEXODebtorsAndCreditorsTosimPROAndKeepsTheirNewIDs()
        FreshStandIns()
        Dim Form = StartProgram()
        ' The doubled quotes give a literal "Wharf" in the street. The check after the upload
        ' confirms the quotes arrive in simPRO unchanged.
        EXOValue("update DR_ACCS set ADDRESS1 = '1 ""Wharf"" St' where NAME = 'Harbour Cafe'")
        ' The text is ANDed, in brackets, after the filter that picks only rows where X_Simpro_ID
        ' is NULL.
        Form.DrWhereClauseTextBox.Text = "Name like 'Harbour%'"
        Handle(Form, "ButtonPreviewDrUpload_Click")
        ' The preview is read from the dialog's text box and then closed, so it does not carry
        ' over into later steps.
        Dim Preview As String = syreDex.My.MyProject.Forms.ViewXMLDialog.DataSourceTextBox.Text
        Assert.Contains("Where X_Simpro_ID is NULL  and ( Name like 'Harbour%')", Preview)
        Assert.Contains("Debtors to be uploaded: 1" & vbNewLine, Preview)
        Assert.Contains("---------------------------" & vbNewLine & "1" & vbTab & "Harbour Cafe" & vbNewLine & "---------------------------", Preview)
        syreDex.My.MyProject.Forms.ViewXMLDialog.Close()

        Dim Messages = AnsweringMessageBoxes("OK", Sub() Handle(Form, "InitUploadDrButton_Click"))
        ' The first message gives the count to upload, and the second reports Done.
        Assert.StartsWith("Debtors to be Upload: 1", Messages(0))
        Assert.Equal("Done", Messages(1))
        ' The new simPRO ID, 105 with prefix CLI, is written to both X_SIMPRO_ID and ALPHACODE.
        Assert.Equal("CLI105|CLI105", EXOValue("select concat_ws('|', X_SIMPRO_ID, ALPHACODE) from DR_ACCS where NAME = 'Harbour Cafe'"))
        ' A debtor outside the filter keeps a NULL simPRO ID.
        Assert.Equal(DBNull.Value, EXOValue("select X_SIMPRO_ID from DR_ACCS where NAME = 'Riverside School'"))

        Messages = AnsweringMessageBoxes("OK", Sub() Handle(Form, "InitUploadCrButton_Click"))
        Assert.StartsWith("Creditors to be Upload: 1", Messages(0))
        Assert.Equal("SUP204", EXOValue("select X_SIMPRO_ID from CR_ACCS where NAME = 'Coastal Pipe Supplies'"))

        ' simPRO now holds them, already flagged as exported.
        Load_Clients("AccRecContactSearch", 1, "%Harbour Cafe%")
        ' Reading the client back shows the street, the email and Export = 1.
        Assert.Equal("105|1 ""Wharf"" St|cafe@example.com|1", String.Join("|", simPROCustomers.Result.Select(Function(C) C.AccRecContactID & "|" & C.MailAddress & "|" & C.Email & "|" & C.Export)))
        Load_Suppliers("AccPayContactSearch", 1, "%Coastal%")
        ' The search returns the existing supplier 201 next to the new 204.
        Assert.Equal({"201", "204"}, simPROSuppliers.Result.Select(Function(S) S.AccPayContactID).ToArray())
    End Sub
End Class

Public Class ExoDebugTabTests
    <Fact>
    Public Sub DebugTabLooksUpPeriodsAndGLAccountsAndUploadsOneContact()
        FreshStandIns()
        ' The text passed in turns on debug mode for this start.
        Dim Form = StartProgram("[simPROConnection]" & vbLf & "DebugMode=True" & vbLf)
        Form.LedgerTestDateTimePicker.Value = Date.Today
        Form.LedgerTextBox.Text = "C"
        Handle(Form, "TestEXOPeriodSeqnoButton_Click")
        ' Today's date falls in the current period of ledger C, the one with AGE 0.
        Assert.Equal(EXOValue("select SEQNO from PERIOD_STATUS where LEDGER = 'C' and AGE = 0").ToString(), Form.PeriodSeqnoLabel.Text)
        Form.LedgerTestDateTimePicker.Value = Date.Today.AddYears(1)
        Handle(Form, "TestEXOPeriodSeqnoButton_Click")
        ' A date a year ahead finds no period, and -1 is returned.
        Assert.Equal("-1", Form.PeriodSeqnoLabel.Text)

        Form.DebugTextBoxExp.Text = "1-5100-20"
        Handle(Form, "DebugButtonTestExpense_Click")
        ' With hyphens honoured and the branch used, "1-5100-20" splits into branch 1, code 5100
        ' and sub 20.
        Assert.Equal({"1", "5100", "20"}, {Form.GLExpBr.Text, Form.GLExpenseTL.Text, Form.GLExpSubTL.Text})
        Form.DebugTextBoxInc.Text = "2-4100-99"
        Handle(Form, "DebugButtonTestInc_Click")
        ' For this income account, branch 2 is kept but the code and sub shown are 4000 and 0, not
        ' the 4100 and 99 that were typed in.
        Assert.Equal({"2", "4000", "0"}, {Form.GLIncBr.Text, Form.GLIncomeTL.Text, Form.GLIncSubTL.Text})
        Form.DebugTextBoxBank.Text = "7-1100"
        Handle(Form, "DebugButtonTestBank_Click")
        ' Given "7-1100", the bank labels show branch 0 and code 1100.
        Assert.Equal({"0", "1100", "0"}, {Form.GLBankBr.Text, Form.GLBankTL.Text, Form.GLBankSubTL.Text})
        Assert.Equal({"False", "True"}, {Form.IgnoreHyphensDebugLabel.Text, Form.UseSimPROGLBranchLabel.Text})

        Form.DebugDrAccNoTextBox.Text = "2"
        Handle(Form, "DebugUploadDrButton_Click")
        ' Uploading debtor account 2 links it to the new simPRO ID CLI105.
        Assert.Equal("CLI105", Form.DebugDrIDLabel.Text)
        Form.DebugCrAccNoTextBox.Text = "1"
        Handle(Form, "DebugUploadSupButton_Click")
        Assert.Equal("SUP204", Form.DebugSupIDLabel.Text)

        ' With simPRO not answering, nothing is linked.
        simPROServer = "http://127.0.0.1:9"
        Form.DebugDrAccNoTextBox.Text = "1"
        Handle(Form, "DebugUploadDrButton_Click")
        Assert.Equal("", Form.DebugDrIDLabel.Text)
        ' After the failed call, the label is empty and debtor 1 keeps a NULL simPRO ID.
        Assert.Equal(DBNull.Value, EXOValue("select X_SIMPRO_ID from DR_ACCS where ACCNO = 1"))
    End Sub
End Class
